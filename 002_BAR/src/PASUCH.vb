' Shows a searchable list of address records from the GLADRES table in an Infragistics grid and
' hands the chosen record's IDENT back through DollarStatus. On load, L_START opens two ODBC
' connections. L_HOLE_VG then reads this user's saved settings for this form from KAVOR, sizes and
' places the window, and sets the menu checks. The first L_AD_LIST call fills the grid, and
' binding the grid raises ADANZ_InitializeLayout, which styles its columns. A double-click or F8
' saves the settings through L_SETZE_VG, stores the IDENT and closes; F7, Escape or closing the
' window save the settings and close without storing an IDENT. StartMerker makes several handlers
' do nothing while startup is still running.
Imports System.Data.Odbc
Imports GL

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.DocumentExport

Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Section

Imports Infragistics.Win

Public Class PASUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Window title. tsm_INFO_Click uses the part before the first "[" as the info file name, so
    ''' anything after the name must stay inside the bracket.
    ''' </summary>
    Private Me_Text As String = "Suchen nach Adressen|Anschriften [11.11.2020]"

    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben
    ''' <summary>
    ''' Holds GLADRES and the grid layout connection string (AppVar.cnnStrgDBIBS). Opened in L_START
    ''' and closed on every exit path that disposes the form.
    ''' </summary>
    Private cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Holds the KAVOR settings table, read and written by L_HOLE_VG, L_SETZE_VG and
    ''' tsm_INFO_Click. It must be open before L_HOLE_VG runs.
    ''' </summary>
    Private cnnPGMKAIBS As New OdbcConnection

    ''' <summary>
    ''' Saved top-left corner of the window. An x_pos of 0 means the window is centred on start,
    ''' whatever y_pos holds.
    ''' </summary>
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0

    ''' <summary>
    ''' Row count of the last search that found something. It becomes the header caption of the
    ''' IDENT column, so the grid shows the number of hits. An empty result leaves it unchanged.
    ''' </summary>
    Private HITS As Integer = 0

    ''' <summary>
    ''' Adapter and table shared by the three KAVOR readers. Each one replaces SelectCommand and
    ''' refills dtKAVOR, so row 0 always belongs to whichever query ran last.
    ''' </summary>
    Private daKAVOR As New OdbcDataAdapter
    Private dtKAVOR As New DataTable

    Private daGLADRES As New OdbcDataAdapter
    Private dtGLADRES As New DataTable
    Private dvGLADRES As DataView

    ''' <summary>
    ''' Grid data source: five string columns copied from dtGLADRES. It is rebuilt on every search
    ''' that returns rows.
    ''' </summary>
    Private dtADR As New DataTable
    Private drADR As DataRow = dtADR.NewRow

    ''' <summary>
    ''' True until L_START has finished L_HOLE_VG. While it is True, the key, scroll, layout,
    ''' bold-font and tsm_NORM handlers exit at once, so settings being applied during startup do
    ''' not trigger them.
    ''' </summary>
    Private StartMerker As Boolean = True
    ''' <summary>
    ''' Grid row height. It is replaced by the saved ADANZ_ZH value in L_HOLE_VG, and values below 8
    ''' fall back to 25.
    ''' </summary>
    Private adanz_zh As Integer = 25

    ''' <summary>
    ''' Queries GLADRES, copies the rows into dtADR and binds it to ADANZ. The grid is unbound
    ''' first, so an empty result or a failed query leaves it empty rather than showing old rows.
    ''' </summary>
    Private Sub L_AD_LIST()
        ADANZ.DataSource = Nothing
        Dim cmd As New OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMDBIBS
            ' With an empty search box, every address is listed, ordered by NAME1.
            cmd.CommandText = "SELECT * FROM GLADRES ORDER BY NAME1"
            If SUEIN.Value <> "" Then
                ' ODBC binds "?" markers by position, so the four Add calls must stay in the same
                ' order as the markers. The term is wrapped in "%" on both sides and compared with
                ' lower-cased columns; SUEIN forces lower-case input (see L_START). For example,
                ' "berg" matches "Bergmann" in NAME1 as well as "Heidelberg" in ORT.
                cmd.CommandText = "SELECT * FROM GLADRES WHERE LOWER(NAME1) LIKE ? OR LOWER(NAME2) LIKE ? OR LOWER(PLZ_STR) LIKE ? OR LOWER(ORT) LIKE ? ORDER BY NAME1"
                cmd.Parameters.Add("NAME1", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                cmd.Parameters.Add("NAME2", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                cmd.Parameters.Add("PLZ_STR", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                cmd.Parameters.Add("ORT", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
            End If

            cmd.CommandType = CommandType.Text
            daGLADRES.SelectCommand = cmd
            ' A fresh table is used each time so that rows from an earlier search are not merged
            ' into the new result.
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)
            ' With no hits, a one-button message is shown, the term is cleared and the method
            ' returns with the grid unbound. In the message, T0 carries the text and B0 carries
            ' the "OK" label.
            If dtGLADRES.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Anschriften gefunden!")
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
                ' DollarStatus is 0 while the message is shown and -1 afterwards. A later
                ' double-click or F8 overwrites it with an IDENT.
                DollarStatus = -1
                SUEIN.Value = ""
                Exit Sub
            Else
                HITS = dtGLADRES.Rows.Count
            End If

        Catch excem As Exception
            ' GL.Fehlermeldung receives the stack trace and the exception. The method then stops,
            ' leaving the grid unbound.
            Dim errMessage As New GL.Fehlermeldung(New StackTrace, excem)
            Exit Sub

        Finally
            cmd.Dispose()

        End Try

        ' The term is cleared after a successful query, so pressing Enter again with an empty box
        ' lists everything.
        SUEIN.Value = ""

        ' Only these five fields are shown. Renaming a column here requires the same change in the
        ' Select Case and the VisiblePosition lines of ADANZ_InitializeLayout, or that column gets
        ' hidden as unknown.
        dtADR = New DataTable("ADRES")
        dtADR.Columns.Add("IDENT", GetType(String))
        dtADR.Columns.Add("NAME1", GetType(String))
        dtADR.Columns.Add("NAME2", GetType(String))
        dtADR.Columns.Add("PLZ__", GetType(String))
        dtADR.Columns.Add("ORT__", GetType(String))

        iBS_SetStatusText("Einlesen der Adressen aktiv...")
        Me.Refresh()

        ' The progress bar takes the place of the search box while the loop runs: its maximum is
        ' the row count and it advances one step per row.
        L_PB_ANZ("EIN", dtGLADRES.Rows.Count)

        For i As Integer = 0 To dtGLADRES.Rows.Count - 1
            UPB.PerformStep()
            drADR = dtADR.NewRow
            ' IDENT goes through iBSInt but is stored in a String column. F8 and the double-click
            ' turn the cell value back into an integer with iBSInt.
            drADR.Item("IDENT") = iBSInt(dtGLADRES.Rows.Item(i).Item("IDENT"))
            drADR.Item("NAME1") = iBSStr(dtGLADRES.Rows.Item(i).Item("NAME1")).Trim
            drADR.Item("NAME2") = iBSStr(dtGLADRES.Rows.Item(i).Item("NAME2")).Trim
            drADR.Item("PLZ__") = iBSStr(dtGLADRES.Rows.Item(i).Item("PLZ_STR")).Trim
            drADR.Item("ORT__") = iBSStr(dtGLADRES.Rows.Item(i).Item("ORT")).Trim
            dtADR.Rows.Add(drADR)
        Next

        ' Hides the bar and shows the search box again.
        L_PB_ANZ("AUS", 0)

        Try
            ' Setting DataSource makes the grid raise InitializeLayout, so column styling happens
            ' here and is applied again on every new search.
            Me.ADANZ.DataSource = Me.dtADR
            Me.ADANZ.Show()
        Catch excem As Exception
            Dim errMessage As New GL.Fehlermeldung(New StackTrace, excem)
        End Try
    End Sub

    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click
        L_AD_LIST()
    End Sub

    ''' <summary>
    ''' The order matters. Connections must be open before L_HOLE_VG reads KAVOR and before
    ''' L_AD_LIST reads GLADRES. StartMerker is cleared in between so that the first list gets its
    ''' layout.
    ''' </summary>
    Public Sub L_START()
        Call KASOUT.START_INI()
        Call L_SCHRIST()
        Call PALAB(Me)

        UPB.Width = 250
        SUEIN.Appearance.ForeColor = Color.Black
        SUEIN.Appearance.BackColor = Color.Wheat
        ' Lower-case input is what makes the LOWER(...) LIKE comparison in L_AD_LIST match
        ' regardless of case.
        SUEIN.CharacterCasing = CharacterCasing.Lower

        '-->
        ' Übergeben der Connection und Eröffnen ...
        '-->
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' If either connection fails, DollarStatus becomes -999 and startup continues. The
            ' later queries then end in their own error handlers.
            DollarStatus = -999
        End Try

        L_HOLE_VG()

        ' From here on, the event handlers guarded by StartMerker react normally.
        StartMerker = False

        ' The global TOOLTIP_EIN setting can switch tooltips off entirely. When it is on, the
        ' tsm_TT check loaded by L_HOLE_VG can still switch them off, but never on.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        ' SUEIN is empty at this point, so the first list contains all addresses.
        L_AD_LIST()

    End Sub


    ''' <summary>
    ''' Applies bold or regular 8-point text to the form's direct child controls; nested controls
    ''' follow through ambient font inheritance unless they set their own font. The global SCHRIST
    ''' value "Bold" wins over the menu. Otherwise a checked tsm_SCHRIST gives bold, and SCHRIST
    ''' "Regular" gives regular. Any other combination leaves the fonts as they are.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each c As Control In Me.Controls
                c.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        Else
            If tsm_SCHRIST.Checked = True Then
                For Each c As Control In Me.Controls
                    c.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next
            Else
                If SCHRIST = "Regular" Then
                    For Each c As Control In Me.Controls
                        c.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' When black-and-white export is switched on, a notice is shown. The options menu is then
    ''' reopened, because a click on a menu item closes the drop-down.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click
        If tsm_SW.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub ADANZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ADANZ.KeyDown
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Delete
                e.Handled = False
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Enter
            Case Keys.End
            Case Keys.Space
            Case Keys.Select
            Case Keys.Print
            Case Keys.Execute
            Case Keys.PrintScreen
            Case Keys.Insert
        End Select
    End Sub

    ''' <summary>
    ''' Marks that the grid was scrolled. The next DoubleClick is ignored and resets the mark, so a
    ''' double-click used for scrolling does not pick a row.
    ''' </summary>
    Private Sub ADANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles ADANZ.AfterRowRegionScroll
        If StartMerker = True Then Exit Sub
        ScrollenAktiv = True
    End Sub

    ''' <summary>
    ''' Picks the active row. Settings are saved before Dispose, because L_SETZE_VG reads the window
    ''' and grid state and needs cnnPGMKAIBS, which is closed afterwards.
    ''' </summary>
    Private Sub ADANZ_DoubleClick(sender As Object, e As EventArgs) Handles ADANZ.DoubleClick

        If ScrollenAktiv = True Then
            ScrollenAktiv = False
            Exit Sub
        End If

        If ADANZ.ActiveRow Is Nothing Then Exit Sub
        Call L_SETZE_VG()

        ' The chosen IDENT is handed back in DollarStatus.
        DollarStatus = iBSInt(ADANZ.ActiveRow.Cells.Item("IDENT").Value)

        ' A form shown without ShowDialog reports its end to the menu form through PGMEnde with
        ' its own name.
        If Me.Modal = False Then
            If AppVar.MENU IsNot Nothing Then
                With AppVar.MENU
                    .PGMEnde(Me.Name)
                End With
            End If
        End If
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()

    End Sub

    Private Sub ADANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles ADANZ.AfterCellActivate
        Dim X As String = ADANZ.ActiveCell.Value
    End Sub

    ''' <summary>
    ''' Styles the grid each time it is bound. Zebra colouring comes from iBSuGrid_InitFarben;
    ''' without it, cells get solid borders and vertically centred text.
    ''' </summary>
    Private Sub ADANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ADANZ.InitializeLayout
        If StartMerker = True Then Exit Sub

        iBS_SetStatusText("Aufbereiten Adressanzeige...")
        Me.Refresh()

        If ZEBRA_EIN = True Then
            Call iBSuGrid_InitFarben(ADANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ADANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            ADANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            ADANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Try
            ' All columns go into one hidden group "T1" with a single level, so each address takes
            ' one line.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                .Override.HeaderClickAction = HeaderClickAction.ExternalSortMulti

                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True

                ' SortSingle, assigned after the ExternalSortMulti line above, is the header click
                ' action in effect.
                .Override.HeaderClickAction = HeaderClickAction.SortSingle
                .Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32

                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                ' With whole-row selection and at most one selected row, ActiveRow is the single
                ' record F8 or a double-click returns.
                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                ADANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                ADANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                ADANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                ADANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                ADANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                Me.ADANZ.AllowDrop = False

                ' Uses the row height loaded from ADANZ_ZH; L_SETZE_VG saves the active row's
                ' height back under that key.
                ADANZ.DisplayLayout.Override.DefaultRowHeight = adanz_zh

                ' Cell font size comes from the size menu, checked in the order 9, 10, 11, 12,
                ' with 8 as the fallback. A change in the menu takes effect at the next bind, that
                ' is, the next search.
                If tsm_09.Checked = True Then
                    ADANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                ElseIf tsm_10.Checked = True Then
                    ADANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                ElseIf tsm_11.Checked = True Then
                    ADANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                ElseIf tsm_12.Checked = True Then
                    ADANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                Else : ADANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                End If

                ' Every column is set to Disabled activation so no cell can be edited; clicks
                ' select the whole row. Keys are compared in lower case, and any column not listed
                ' is hidden and left out of the column chooser.
                For Each c As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    c.CellActivation = Activation.Disabled

                    c.Group = .Groups.Item("T1")

                    Select Case (c.Key.ToLower)
                        Case "ident"
                            ' The header of the IDENT column shows the hit count, e.g. "37" after
                            ' a search that returned 37 rows.
                            c.Header.Caption = HITS
                            c.Header.ToolTipText = ""
                            c.Width = 20
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            c.Header.Appearance.BackColor = HeaderFarbe

                            c.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            c.AllowRowFiltering = DefaultableBoolean.False

                            c.Level = 0

                        Case "name1"
                            c.Header.Caption = "Name 1"
                            c.Header.ToolTipText = ""
                            c.Width = 100
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            c.Header.Appearance.BackColor = HeaderFarbe

                            c.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            c.AllowRowFiltering = DefaultableBoolean.False

                            c.Level = 0

                        Case "name2"
                            c.Header.Caption = "Name 2"
                            c.Header.ToolTipText = ""
                            c.Width = 100
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            c.Header.Appearance.BackColor = HeaderFarbe

                            c.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            c.AllowRowFiltering = DefaultableBoolean.False

                            c.Level = 0

                        Case "plz__"
                            c.Header.Caption = "PLZ"
                            c.Header.ToolTipText = ""
                            c.Width = 20
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            c.Header.Appearance.BackColor = HeaderFarbe

                            c.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            ' Only PLZ and Ort offer row filtering; the ident and name columns
                            ' have it turned off.
                            c.AllowRowFiltering = DefaultableBoolean.True

                            c.Level = 0

                        Case "ort__"
                            c.Header.Caption = "Ort"
                            c.Header.ToolTipText = ""
                            c.Width = 100
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            c.Header.Appearance.BackColor = HeaderFarbe

                            c.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            c.AllowRowFiltering = DefaultableBoolean.True

                            c.Level = 0

                        Case Else
                            c.Hidden = True
                            c.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select
                Next

                ' Fixes the display order IDENT, NAME1, NAME2, PLZ__, ORT__. Item throws for a
                ' missing key, which would end in the error handler below.
                Dim pos As Integer = 0

                e.Layout.Bands(0).Columns.Item("IDENT").Header.VisiblePosition = pos : pos += 1
                e.Layout.Bands(0).Columns.Item("NAME1").Header.VisiblePosition = pos : pos += 1
                e.Layout.Bands(0).Columns.Item("NAME2").Header.VisiblePosition = pos : pos += 1
                e.Layout.Bands(0).Columns.Item("PLZ__").Header.VisiblePosition = pos : pos += 1
                e.Layout.Bands(0).Columns.Item("ORT__").Header.VisiblePosition = pos : pos += 1

            End With
        Catch excem As Exception
            Dim errMessage As New GL.Fehlermeldung(New StackTrace, excem)
            Exit Sub
        End Try

        '-->
        ' Einfärbung Zeilen 
        '-->
        If ZEBRA_EIN = True Then
            Try
                For Each band As UltraGridBand In ADANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch excem As Exception
                Dim errMessage As New GL.Fehlermeldung(New StackTrace, excem)
                Exit Sub
            End Try
        End If
        iBS_SetStatusText("")
        Me.Refresh()
        ' A stored user layout is loaded after the defaults above, so its settings override them.
        ' Translation runs last, on the final captions.
        If ADANZ.iBSLayoutVerwalten = True Then
            ADANZ.iBSLayoutLaden()
        End If
        GL.iBSTranslate.iBSTranslateGrid(ADANZ)
        ADANZ.Show()

    End Sub

    ''' <summary>
    ''' "AUS" hides the progress bar and shows the search box again. Any other ART shows the bar at
    ''' the search box's width, resets it to 0 with maximum V_MAX and step 1, and hides the box.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            SUEIN.Show()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Width = SUEIN.Width
            UPB.FillAppearance.BackColor = HeaderFarbe
            SUEIN.Hide()
            UPB.Maximum = V_MAX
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
    ''' Loads this form's saved settings for the current user from KAVOR and applies them to the
    ''' window and the menus. The settings are one string of keyed items read with GetItemID and
    ''' written with PutItemID.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Me.Text = Me_Text

        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' A window taller than the screen height SCREEN_VER is reduced to 50 less than that
        ' height.
        If SCREEN_VER < Me.Height Then
            Me.Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        ' Identifies the stored grid layout by firm, program, user and the name "STANDARD", read
        ' from DBIBS. iBSLayoutLaden in ADANZ_InitializeLayout relies on these values.
        ADANZ.iBSFirma = AppVar.FIRMA
        ADANZ.iBSProgramm = Me.Name
        ADANZ.iBSBenutzer = AppVar.BENUTZER
        ADANZ.iBSLayoutName = "STANDARD"
        ADANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        ADANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        '-->
        ' Hole Vorgaben incl. Position
        '-->
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete statements from the SELECT, so that
            ' daKAVOR.Update can write rows back. This needs a SELECT on one table that includes
            ' its key columns.
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim drvor As String = ""
            ' The first start for this form and user writes a default row straight away. From then
            ' on, L_SETZE_VG can assume row 0 exists.
            If dtKAVOR.Rows.Count = 0 Then
                Dim DRV As DataRow = dtKAVOR.NewRow
                PutItemID(drvor, "tsm_TT", "T")
                PutItemID(drvor, "GRAD", "8")
                PutItemID(drvor, "ADANZ_ZH", "25")
                PutItemID(drvor, "PDF_QUER", "F")
                PutItemID(drvor, "SCHWARZ_WEISS", "F")
                PutItemID(drvor, "EXART_EXCEL", "T")
                PutItemID(drvor, "EXART_PDF", "F")
                PutItemID(drvor, "X_POS", "0")
                PutItemID(drvor, "Y_POS", "0")
                PutItemID(drvor, "ME_X", "1100")
                PutItemID(drvor, "ME_Y", "650")
                PutItemID(drvor, "MERKER_MAX", "F")
                DRV.Item("DRVOR") = drvor
                DRV.Item("PROGRAMM") = Me.Name
                DRV.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(DRV)
                daKAVOR.Update(dtKAVOR)
            Else
                drvor = dtKAVOR.Rows.Item(0).Item("DRVOR")
            End If

            ' A maximised window ignores the saved size. Otherwise ME_X and ME_Y are used, and
            ' values under 200 fall back to 1100×650; a stored ME_X of 150, for example, gives a
            ' width of 1100.
            If iBSStr(GetItemID(drvor, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim x As Integer = 1100
                Dim y As Integer = 650
                Try
                    x = iBSInt(GetItemID(drvor, "ME_X"))
                    y = iBSInt(GetItemID(drvor, "ME_Y"))
                    If x < 200 Then x = 1100
                    If y < 200 Then y = 650
                Catch ex As Exception
                    x = 1100
                    y = 650
                End Try

                ' x_pos and y_pos still hold their earlier values here, 0 on the first call. The
                ' stored position is read just below and applied after that.
                Me.SetDesktopBounds(x_pos, y_pos, x, y)
            End If

            x_pos = iBSInt(GetItemID(drvor, "X_POS"))
            y_pos = iBSInt(GetItemID(drvor, "Y_POS"))

            ' An x_pos of 0 centres the window and ignores y_pos.
            If x_pos = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            Dim screens() As System.Windows.Forms.Screen = System.Windows.Forms.Screen.AllScreens
            Dim koor_ok As Boolean = False

            Dim txt_final As String = ""
            Dim w As Integer
            Dim h As Integer

            ' The stored position is checked against each screen's right and bottom edge. When it is
            ' past those of every screen, koor_ok stays False and the window is reset.
            For Each scr As System.Windows.Forms.Screen In screens
                txt_final &= scr.DeviceName
                w = scr.Bounds.Width
                h = scr.Bounds.Height
                If x_pos <= scr.Bounds.Right AndAlso y_pos <= scr.Bounds.Bottom Then
                    koor_ok = True
                    Exit For
                End If
            Next

            ' tsm_NORM_Click exits while StartMerker is True, so the flag is lowered just for that
            ' call and then raised again. That handler also saves the reset position at once.
            If koor_ok = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' The form is shown here, before the menu states below are set, so that the status
            ' text is visible while they load.
            Me.Show()

            iBS_SetStatusText("Einlesen der Daten aktiv...")
            Me.Refresh()

            '--> Schriftart
            If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            '--> Zeilenhöhe
            adanz_zh = iBSInt(GetItemID(drvor, "ADANZ_ZH"))
            If adanz_zh < 8 Then adanz_zh = 25
            ' A missing tsm_TT key counts as on. L_START reads this check right after L_HOLE_VG
            ' returns.
            If iBSStr(GetItemID(drvor, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(drvor, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If
            '--> Export Querformat
            If iBSStr(GetItemID(drvor, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If
            ' Only the matching size item is checked here; the other items keep their designer
            ' state. GRAD values other than 9 to 12 check 8 points.
            If iBSStr(GetItemID(drvor, "GRAD")) = "9" Then
                tsm_09.Checked = True
            Else
                If iBSStr(GetItemID(drvor, "GRAD")) = "10" Then
                    tsm_10.Checked = True
                Else
                    If iBSStr(GetItemID(drvor, "GRAD")) = "11" Then
                        tsm_11.Checked = True
                    Else
                        If iBSStr(GetItemID(drvor, "GRAD")) = "12" Then
                            tsm_12.Checked = True
                        Else
                            tsm_08.Checked = True
                        End If
                    End If
                End If
            End If

            '--> Schwarz/Weiß
            If iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If
            ' A missing EXART_EXCEL key counts as on, so spreadsheet export is the default.
            If iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If
            If iBSStr(GetItemID(drvor, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

        Catch ex As Exception
            Dim errMessage As New GL.Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

        ' The F7 and F8 colours are set only when the settings loaded without an exception,
        ' because the error handler exits first.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
    End Sub

    ''' <summary>
    ''' Writes the current window and menu state back into this form and user's KAVOR row. It
    ''' refills dtKAVOR first, because tsm_INFO_Click may have loaded a different row into it. It
    ''' requires the row that L_HOLE_VG reads or creates.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim drvor As String = ""
            drvor = dtKAVOR.Rows.Item(0).Item("DRVOR")
            Dim DRV As DataRow = dtKAVOR.Rows.Item(0)
            ' MERKER_MAX records whether the window is maximised, so that the next start can
            ' restore it.
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(drvor, "MERKER_MAX", "T")
            Else
                PutItemID(drvor, "MERKER_MAX", "F")
            End If
            '--> Format
            ' Position and size are saved even when the window is maximised. MERKER_MAX decides on
            ' the next start whether they are used. A minimised window keeps the saved ones.
            If Me.WindowState <> FormWindowState.Minimized Then
                PutItemID(drvor, "X_POS", Me.Location.X)
                PutItemID(drvor, "Y_POS", Me.Location.Y)
                PutItemID(drvor, "ME_X", Me.Width)
                PutItemID(drvor, "ME_Y", Me.Height)
            End If

            If tsm_SCHRIST.Checked = True Then
                PutItemID(drvor, "tsm_SCHRIST", "T")
            Else
                PutItemID(drvor, "tsm_SCHRIST", "F")
            End If
            If tsm_QUER.Checked = True Then
                PutItemID(drvor, "PDF_QUER", "T")
            Else
                PutItemID(drvor, "PDF_QUER", "F")
            End If
            If tsm_09.Checked = True Then
                PutItemID(drvor, "GRAD", "9")
            Else
                If tsm_10.Checked = True Then
                    PutItemID(drvor, "GRAD", "10")
                Else
                    If tsm_11.Checked = True Then
                        PutItemID(drvor, "GRAD", "11")
                    Else
                        If tsm_12.Checked = True Then
                            PutItemID(drvor, "GRAD", "12")
                        Else
                            PutItemID(drvor, "GRAD", "8")
                        End If
                    End If
                End If
            End If

            ' With no active row, the height lookup throws, and the empty handler keeps the
            ' previously saved ADANZ_ZH.
            Try
                PutItemID(drvor, "ADANZ_ZH", iBSInt(ADANZ.ActiveRow.Height))
            Catch excem As Exception

            End Try

            If tsm_TT.Checked = True Then
                PutItemID(drvor, "tsm_TT", "T")
            Else
                PutItemID(drvor, "tsm_TT", "F")
            End If
            If tsm_EXART_EXCEL.Checked = True Then
                PutItemID(drvor, "EXART_EXCEL", "T")
            Else
                PutItemID(drvor, "EXART_EXCEL", "F")
            End If
            If tsm_SW.Checked = True Then
                PutItemID(drvor, "SCHWARZ_WEISS", "T")
            Else
                PutItemID(drvor, "SCHWARZ_WEISS", "F")
            End If
            If tsm_EXART_PDF.Checked = True Then
                PutItemID(drvor, "EXART_PDF", "T")
            Else
                PutItemID(drvor, "EXART_PDF", "F")
            End If
            ' The row is modified in place, so Update sends the builder's UPDATE statement rather
            ' than an INSERT.
            DRV.Item("DRVOR") = drvor
            DRV.Item("PROGRAMM") = Me.Name
            DRV.Item("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            Dim errMessage As New GL.Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Ends the form without choosing an address. F7 flashes for 200 ms, the settings are saved and
    ''' the menu is notified. Then the form is disposed and both connections are closed;
    ''' DollarStatus is not changed here.
    ''' </summary>
    Private Sub L_ENDE()
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(200)
        F7.BackColor = F7_FARBE_H
        Me.Refresh()
        Call L_SETZE_VG()
        If Me.Modal = False Then
            If AppVar.MENU IsNot Nothing Then
                With AppVar.MENU
                    .PGMEnde(Me.Name)
                End With
            End If
        End If
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()
    End Sub

    Private Sub PASUCH_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub PASUCH_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    Private Sub PASUCH_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub PASUCH_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call L_START()
        Call GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' F7 and Escape act as the F7 button, which ends the form, and F8 acts as the F8 button, which
    ''' selects the row. Returning True consumes the key so that no control sees it.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As System.Boolean

        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        End If

        If keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Enter becomes Tab only when the message's LParam equals that exact value. Every other Enter
    ''' passes through unchanged, which is how Enter in SUEIN starts a search.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
        ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then

            If CInt(msg.LParam) = 20080415 Then
                Call SendKeys.Send("{TAB}")
                Return True
            End If

        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' The click fires on mouse down, so F7 ends the form without waiting for the button to be
    ''' released.
    ''' </summary>
    Private Sub F7_MouseDown(sender As Object, e As MouseEventArgs) Handles F7.MouseDown
        F7.PerformClick()
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        L_ENDE()
    End Sub

    ''' <summary>
    ''' Selects the active row exactly as a double-click does, after a 200 ms colour flash. Without
    ''' an active row it only flashes.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(200)
        F8.BackColor = F8_FARBE_H
        Me.Refresh()
        If ADANZ.ActiveRow Is Nothing Then Exit Sub
        Call L_SETZE_VG()
        DollarStatus = iBSInt(ADANZ.ActiveRow.Cells.Item("IDENT").Value)
        If Me.Modal = False Then
            If AppVar.MENU IsNot Nothing Then
                With AppVar.MENU
                    .PGMEnde(Me.Name)
                End With
            End If
        End If
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()
    End Sub

    ''' <summary>
    ''' If tsm_08 reads unchecked on entry, it is set back to checked and nothing else changes. If
    ''' it reads checked, the other four size items are cleared. Both menus are reopened so the user
    ''' stays in the size list; tsm_09 to tsm_12 below work the same way.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = False Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = False Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = False Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = False Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = False Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Before the functions menu opens, the export entry's label is updated to name the selected
    ''' targets. With neither target checked, the label keeps its last text.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        B_EXCEL.PerformClick()
    End Sub

    ''' <summary>
    ''' Exports the grid as it is currently shown to a spreadsheet file and/or a PDF. The file name
    ''' is TMPDIR followed by the user name, so TMPDIR must end with a path separator; for example,
    ''' "C:\TMP\" and user "ABC" give "C:\TMP\ABC.xls".
    ''' </summary>
    Private Sub B_EXCEL_Click(sender As Object, e As EventArgs) Handles B_EXCEL.Click
        Dim letter As String
        Dim letter_1 As String
        If TMPDIR = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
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
        Else
            letter_1 = TMPDIR & AppVar.BENUTZER
        End If

        Cursor.Current = Cursors.WaitCursor

        '-->
        ' So eine Schwarz/Weißausgabe gilt grundsätzlich für:
        '     1. was am Bildschirm sichtbar ist und
        '     2. Drucke und alle Arten vom Exportarten (Excel/PDF)
        '-->
        ' Hintergrund: Schwarz/Weiß hat Performance Wirkung und zwar negativ!
        '-->
        If tsm_SW.Checked = True Then
            ' Each cell gets its own appearance, so the black-and-white colours stay on screen
            ' after the export as well.
            For Each rr As Infragistics.Win.UltraWinGrid.UltraGridRow In ADANZ.Rows
                For Each rc As Infragistics.Win.UltraWinGrid.UltraGridCell In rr.Cells
                    rc.Appearance.ForeColor = Color.Black
                    rc.Appearance.BackColor = Color.White
                Next
            Next
        End If

        ' If no export target is checked, spreadsheet export is switched on and used.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        '-->
        ' Export XLS
        '-->
        If tsm_EXART_EXCEL.Checked = True Then
            letter = letter_1 & ".xls"

            Try
                ' A file left over from an earlier export is deleted first. If it cannot be
                ' deleted, for example because it is still open, a message is shown but the export
                ' is still attempted.
                If System.IO.File.Exists(letter) Then
                    System.IO.File.Delete(letter)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & letter & "'kann nicht geöffnet werden!")
                PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
            End Try

            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & letter & "]")
                Me.Refresh()
                ' The exporter writes the grid with its current sorting, filtering and colours.
                ' Errors from the export or from starting the viewer end this block without a
                ' message.
                Me.UltraGridExcelExporter.Export(ADANZ, letter)
                Process.Start("excel.exe", """" & letter & """")
            Catch ex As Exception

            End Try
        End If
        '-->
        ' Export PDF
        '-->
        If tsm_EXART_PDF.Checked = True Then
            letter = letter_1 & ".pdf"

            Try
                If System.IO.File.Exists(letter) Then
                    System.IO.File.Delete(letter)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & letter & "'kann nicht geöffnet werden!")
                PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
            End Try

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & letter & "]")
            Me.Refresh()

            ' Builds a one-section report. Each page footer shows the page number, the page total
            ' and today's date, centred at the bottom, with numbering starting at 1 on the first
            ' page.
            Dim rpt As New Report
            Dim sect As ISection = rpt.AddSection()

            Dim pgNum As PageNumbering = sect.PageNumbering
            pgNum.Template = "Adressliste - Seite [Page #] von [TotalPages] - " & Date.Today

            pgNum.SkipFirst = False
            pgNum.Alignment.Vertical = Alignment.Bottom
            pgNum.Alignment.Horizontal = Alignment.Center
            pgNum.First = 1

            ' Pages are A4, landscape when tsm_QUER is checked and portrait otherwise.
            UltraGridDocumentExporter.TargetPaperSize = PageSizes.A4

            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Portrait
            End If

            UltraGridDocumentExporter.Export(ADANZ, sect)

            ' If publishing or PDF_Anzeige throws, an external reader is started directly. If that
            ' fails too, a message naming PDFVIEWER is shown and the method returns before the
            ' status text and cursor are reset.
            Try
                rpt.Publish(letter, FileFormat.PDF)
                PDF_Anzeige("A", letter)
            Catch ex As Exception
                Try
                    Process.Start("AcroRd32.exe", """" & letter & """")
                Catch ex_1 As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & letter & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf _
                      & PDFVIEWER & vbCrLf & "eingestellt!")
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
                End Try
            End Try

        End If

        iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Closing the window by any means also goes through L_ENDE, so the settings are saved on every
    ''' close.
    ''' </summary>
    Private Sub PASUCH_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        L_ENDE()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the window to the top-left corner at 1100×630, in normal state, and saves at once.
    ''' Because x_pos is 0, the next start centres the window.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then Exit Sub

        x_pos = 0
        y_pos = 0

        Me.Width = 1100
        Me.Height = 630
        Me.WindowState = FormWindowState.Normal

        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
        L_SETZE_VG()

    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Builds the info file path from the INFO directory in the KAVOR row for program "GLOBAL" and
    ''' user "ALLE", plus the window title up to the first "[". The result goes into PROGRAMM_INFO
    ''' and ANZINFO is opened. If the query fails, the error is ignored and ANZINFO opens with
    ''' PROGRAMM_INFO unchanged.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim drvor As String = ""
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                drvor = dtKAVOR.Rows.Item(0).Item("DRVOR")
            End If

            ' For example, an INFO value of "D:\INFO" with this form's title gives "D:\INFO\Suchen
            ' nach Adressen|Anschriften", because the text before "[" is trimmed.
            Dim word As String() = Me.Text.Split(New Char() {"["c})
            PROGRAMM_INFO = iBSStr(GetItemID(drvor, "INFO")).Trim & "\" & _
                iBSStr(word(0)).Trim

        Catch ex As Exception
        End Try

        ' Owning the info window keeps it above this form, and it is closed when this form closes.
        Dim F As New ANZINFO
        Me.AddOwnedForm(F)
        F.ShowInTaskbar = True
        F.Text = Me.Text
        Try
            F.Show()
            F.Activate()
        Catch excem As Exception
            Dim errMessage As New GL.Fehlermeldung(New StackTrace, excem)
            Exit Sub
        End Try

    End Sub

    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter
        iBS_SetStatusText("Suchbegriff eingeben, dann mit 'Enter' auslösen.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up, Down, Tab and Escape move focus to the grid. Enter runs the search with the typed term
    ''' and then focuses the grid, so the result can be browsed with the arrow keys right away.
    ''' </summary>
    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Up
                ADANZ.Focus()
            Case Keys.Down
                ADANZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Enter
                L_AD_LIST()
                ADANZ.Focus()
            Case Keys.Tab
                ADANZ.Focus()
            Case Keys.Escape
                ADANZ.Focus()
            Case Keys.End
            Case Keys.IMEConvert
            Case Keys.IMENonconvert
            Case Keys.IMEAccept
            Case Keys.IMEModeChange
            Case Keys.Space
        End Select
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_F_Click(sender As Object, e As EventArgs)
        SUEIN.Visible = True
        SUEIN.Focus()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub CB_ADR_CheckedChanged(sender As Object, e As EventArgs)
        L_AD_LIST()
    End Sub

    ''' <summary>
    ''' Hovering highlights a button with the FTAbs colour in bold and gives it the focus. Leaving
    ''' restores FTAbi and FTAf0; F7 and F8 below behave the same way.
    ''' </summary>
    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        F3.ForeColor = FTAbs
        F3.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F3.Focus()
    End Sub

    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

End Class
