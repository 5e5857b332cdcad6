' Loads the KASPOA rows for the current firm into the PAANZ grid, optionally filtered by the
' search text in SUEIN, and lays the grid out as a read-only list with single selection. L_START
' drives startup: it checks access, opens both ODBC connections, and calls L_HOLE_VG and
' L_HOLE_PA. It then points daKASPOA at a KASPOA query on FIRMA = -1, builds its insert, update
' and delete commands, and runs L_ANZ. StartMerker is True during startup, so the grid's key and
' row-activation handlers do nothing while the grid is bound. Row activation copies the active
' row's NUMMER into H_NUMMER and calls L_ANZ.
Option Explicit On

Imports System.Data.Odbc
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KASPA004
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Rebuilds dtKASPOA from KASPOA and rebinds PAANZ. Because the grid is unbound first, it shows
    ''' nothing when a search finds no rows, since that path exits before rebinding.
    ''' </summary>
    Private Sub L_HOLE_PA()

        PAANZ.DataSource = Nothing

        ' One command object serves both branches, and the Finally blocks dispose it even when the
        ' no-match path leaves through Exit Sub.
        Dim befArt As New OdbcCommand
        befArt.Parameters.Clear()
        ' An empty SUEIN lists every KASPOA row of BAR_Global.PA_FIRMA; otherwise the search text
        ' filters on NUMMER, BEZEICHNUNG and KURZ.
        If SUEIN.Value = "" Then
            Try
                befArt.Connection = cnnPGMKAIBS
                befArt.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? ORDER BY NUMMER ASC"
                befArt.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR.BAR_Global.PA_FIRMA
                befArt.CommandType = CommandType.Text
                daKASPOA.SelectCommand = befArt
                dtKASPOA = New System.Data.DataTable
                daKASPOA.Fill(dtKASPOA)
            Catch exc As Exception
                Dim st As New StackTrace()
                Dim Fehler = New GL.Fehlermeldung(st, exc, False, "")
            Finally
                befArt.Dispose()
            End Try
        Else
            Try
                befArt.Connection = cnnPGMKAIBS
                ' ODBC placeholders are positional, so the four Parameters.Add calls must stay in
                ' the same order as the ? marks; the names passed to Add are not matched against
                ' the SQL.
                befArt.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? AND (LOWER(NUMMER) LIKE ? OR LOWER(BEZEICHNUNG) LIKE ? OR LOWER(KURZ) LIKE ?) ORDER BY NUMMER ASC"
                befArt.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR.BAR_Global.PA_FIRMA
                ' The search text is wrapped in % and lowercased, so it matches anywhere in the
                ' lowered column regardless of case: SUEIN 'Ab' becomes '%ab%' and matches a
                ' BEZEICHNUNG of 'Labor'.
                befArt.Parameters.Add("NUMMER", OdbcType.Char).Value = LCase("%" & SUEIN.Value & "%")
                befArt.Parameters.Add("BEZEICHNUNG", OdbcType.Char).Value = LCase("%" & SUEIN.Value & "%")
                befArt.Parameters.Add("KURZ", OdbcType.Char).Value = LCase("%" & SUEIN.Value & "%")
                befArt.CommandType = CommandType.Text
                daKASPOA.SelectCommand = befArt
                dtKASPOA = New System.Data.DataTable
                daKASPOA.Fill(dtKASPOA)
                ' No match: the ASKText message gets the search term in T0 and a single OK in B0,
                ' with every other text and button slot cleared. DollarStatus is reset, the
                ' message is shown through ASK, and the method leaves with the grid still unbound.
                If dtKASPOA.Rows.Count = 0 Then
                    BAR.BAR_Global.ASKText = ""
                    GL.UFModule.PutItemID(BAR.BAR_Global.ASKText, "T0", "Keine Positionsart mit dem Suchbegriff '" & SUEIN.Value & "' gefunden!")
                    GL.UFModule.PutItemID(BAR.BAR_Global.ASKText, "T1", "")
                    GL.UFModule.PutItemID(BAR.BAR_Global.ASKText, "T2", "")
                    GL.UFModule.PutItemID(BAR.BAR_Global.ASKText, "T3", "")
                    GL.UFModule.PutItemID(BAR.BAR_Global.ASKText, "T4", "")
                    GL.UFModule.PutItemID(BAR.BAR_Global.ASKText, "T5", "")
                    GL.UFModule.PutItemID(BAR.BAR_Global.ASKText, "B0", "OK")
                    GL.UFModule.PutItemID(BAR.BAR_Global.ASKText, "B1", "")
                    GL.UFModule.PutItemID(BAR.BAR_Global.ASKText, "B2", "")
                    GL.UFModule.PutItemID(BAR.BAR_Global.ASKText, "B3", "")
                    GL.UFModule.PutItemID(BAR.BAR_Global.ASKText, "B4", "")
                    GL.UFModule.PutItemID(BAR.BAR_Global.ASKText, "B5", "")
                    GL.UFModule.PutItemID(BAR.BAR_Global.ASKText, "BI", "I")
                    BAR.BAR_Global.DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
            Catch exc As Exception
                Dim st As New StackTrace()
                Dim Fehler = New GL.Fehlermeldung(st, exc, False, "")
            Finally
                befArt.Dispose()
            End Try
        End If

        ' NEPA is a string column filled with the Boolean values True or False, so its cells hold
        ' their string form; InitializeLayout shows it as the NEP check box.
        dtKASPOA.Columns.Add("NEPA", GetType(String))
        For Zaehler = 0 To dtKASPOA.Rows.Count - 1
            Dim Zeile = dtKASPOA.Rows(Zaehler)
            Zeile("NEPA") = False
            ' Every row starts as False and becomes True only when iBSBool of its NEP value is
            ' True, so any NEP value that iBSBool does not read as True shows an unticked box.
            If GL.GLModule.iBSBool(Zeile("NEP")) = True Then Zeile("NEPA") = True
        Next Zaehler

        ' Binding raises PAANZ_InitializeLayout, which reads dtKASPOA.Rows.Count for the NUMMER
        ' header, so dtKASPOA must be filled before this line.
        PAANZ.DataSource = dtKASPOA

    End Sub

    ''' <summary>
    ''' Maps the standard Windows key codes (38 Up, 40 Down, 39 Right, 37 Left, 34 Page Down, 33
    ''' Page Up, 36 Home, 35 End) to grid actions. Each is marked handled so the grid's own key
    ''' handling does not also run. Enter (13) is left unhandled, and nothing happens while
    ''' StartMerker is True.
    ''' </summary>
    Private Sub PAANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles PAANZ.KeyDown
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case 38
                PAANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case 40
                PAANZ.PerformAction(UltraGridAction.BelowRow, False, False)
                e.Handled = True
            Case 39
                ' Raw numbers cast to UltraGridAction select the actions for the remaining keys;
                ' PAANZ_AfterRowActivate reuses the numbers 30 and 40.
                PAANZ.PerformAction(CType(30, UltraGridAction), False, False)
                e.Handled = True
            Case 37
                PAANZ.PerformAction(CType(40, UltraGridAction), False, False)
                e.Handled = True
            Case 34
                PAANZ.PerformAction(CType(11, UltraGridAction), False, False)
                e.Handled = True
            Case 33
                PAANZ.PerformAction(CType(12, UltraGridAction), False, False)
                e.Handled = True
            Case 36
                PAANZ.PerformAction(CType(33, UltraGridAction), False, False)
                e.Handled = True
            Case 35
                PAANZ.PerformAction(CType(32, UltraGridAction), False, False)
                e.Handled = True
            Case 13
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Each newly active row sends its NUMMER, converted through iBSInt, to H_NUMMER, and L_ANZ
    ''' then runs for it. This is skipped during startup, where L_START sets H_NUMMER itself.
    ''' </summary>
    Private Sub PAANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles PAANZ.AfterRowActivate
        If StartMerker = True Then Exit Sub
        If PAANZ.ActiveRow Is Nothing Then Exit Sub
        Try
            H_NUMMER.Value = GL.GLModule.iBSInt(PAANZ.ActiveRow.Cells.Item("NUMMER").Value)
            L_ANZ()
        Catch ex As Exception

            ' If reading NUMMER or running L_ANZ throws, an expanded row gets action 40. Otherwise
            ' the grid performs action 30, moves one row down, and repeats the NUMMER read and
            ' L_ANZ for the row that is then active.
            If PAANZ.ActiveRow.Expanded = True Then
                PAANZ.PerformAction(CType(40, UltraGridAction), False, False)
            Else
                PAANZ.PerformAction(CType(30, UltraGridAction), False, False)
                PAANZ.PerformAction(UltraGridAction.BelowRow, False, False)
                H_NUMMER.Value = GL.GLModule.iBSInt(PAANZ.ActiveRow.Cells.Item("NUMMER").Value)
                L_ANZ()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Runs when PAANZ binds to dtKASPOA. It applies either zebra colours or solid borders, puts
    ''' every column into one group on one level, and disables editing on every column. It shows
    ''' only NUMMER, KURZ, BEZEICHNUNG and NEPA, in that order, then applies any saved layout and
    ''' translation before showing the grid that L_START hid.
    ''' </summary>
    Private Sub PAANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PAANZ.InitializeLayout

        If BAR_Global.ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(PAANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
        Else
            PAANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            PAANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            PAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Try
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            ' The band gets one level and a single group T1 with hidden group headers; the column
            ' loop later puts each column into T1, and the four shown columns at level 0.
            Band.LevelCount = 1
            Band.Groups.Clear()
            Band.ClearGroupByColumns()
            Band.GroupHeadersVisible = False

            Band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect

            Band.Columns("NEPA").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
            Band.Columns("NEPA").Group = Band.Groups("T1")
            Band.Columns("NEPA").Level = 0

            ' Row selectors show the row index, and at most one row can be selected at a time.
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = CType(3, ShowInkButton)

            PAANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            PAANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
            PAANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            PAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            PAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' The cell font size follows the first checked size menu item, tested from tsm_09
            ' through tsm_12; if none is checked it falls back to 8 points.
            If tsm_09.Checked = True Then
                PAANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                PAANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                PAANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                PAANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                PAANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            Dim ColEnum = Band.Columns.GetEnumerator()
            Do While ColEnum.MoveNext()
                Dim column As UltraGridColumn = ColEnum.Current()
                column.CellActivation = Activation.Disabled   '  disable cell editing
                column.Group = Band.Groups("T1")

                ' Keys are compared in lower case, and any column not named below, NEP included,
                ' is hidden and removed from the column chooser.
                Select Case column.Key.ToLower
                    Case "nummer"
                        ' The NUMMER header shows the row count instead of a title, formatted with
                        ' '#####0': 37 rows show as 37 and an empty table as 0.
                        column.Header.Caption = GL.GLModule.iBSInt(dtKASPOA.Rows.Count).ToString("#####0")
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        ' Per-column colours are set only when zebra mode is off.
                        If BAR_Global.ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                    Case "kurz"
                        column.Header.Caption = "Kürzel"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                    Case "bezeichnung"
                        column.Header.Caption = "Bezeichnung"
                        column.Width = 200
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                    Case "nepa"
                        column.Header.Caption = "NEP"
                        column.Width = 30
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                    Case Else
                        column.Hidden = True
                        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Loop

            Dim Spalte As Int32 = 0
            ' Only the visible columns receive a position here.
            e.Layout.Bands(0).Columns.Item("NUMMER").Header.VisiblePosition = Spalte : Spalte += 1
            e.Layout.Bands(0).Columns.Item("KURZ").Header.VisiblePosition = Spalte : Spalte += 1
            e.Layout.Bands(0).Columns.Item("BEZEICHNUNG").Header.VisiblePosition = Spalte : Spalte += 1
            e.Layout.Bands(0).Columns.Item("NEPA").Header.VisiblePosition = Spalte : Spalte += 1

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler = New GL.Fehlermeldung(st, ex, False, "")
            ' A layout failure is reported through GL.Fehlermeldung and skips every remaining
            ' step, including PAANZ.Show(), so the grid stays hidden.
            Exit Sub
        End Try

        ' In zebra mode every band gets its active-row colours from BAR_Global.AKT_ZEILE_V and
        ' AKT_ZEILE_H.
        If BAR_Global.ZEBRA_EIN = True Then
            Try
                Dim bandEnumerator As Infragistics.Win.UltraWinGrid.BandEnumerator = PAANZ.DisplayLayout.Bands.GetEnumerator()
                Do While bandEnumerator.MoveNext()
                    Dim currentBand As Infragistics.Win.UltraWinGrid.UltraGridBand = bandEnumerator.Current
                    With currentBand.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                Loop
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler = New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If

        ' A saved layout is loaded only when iBSLayoutVerwalten is set, and only after all the
        ' defaults above are in place.
        If PAANZ.iBSLayoutVerwalten = True Then PAANZ.iBSLayoutLaden()

        GL.iBSTranslate.iBSTranslateGrid(PAANZ)
        PAANZ.Show()

    End Sub

    ''' <summary>
    ''' Startup order matters here. The access check comes first, and StartMerker is raised before
    ''' the grid is bound. The connections open before L_HOLE_VG and L_HOLE_PA query through them,
    ''' and StartMerker is lowered only after L_ANZ has run for NUMMER 1.
    ''' </summary>
    Private Sub L_START()

        ' When BAR_Global.VerboteneVarianten contains "004", an access-denied message with a
        ' single OK button is shown through ASK, and the form closes without loading anything.
        If BAR_Global.VerboteneVarianten.IndexOf("004") >= 0 Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            ASK()
            Me.Close()
            Exit Sub
        End If

        KASOUT.START_INI()

        L_SCHRIST()

        Dim befArt As System.Data.Odbc.OdbcCommand

        PALAB(Me)

        StartMerker = True

        ' A failed open sets DollarStatus to -999, and startup is not stopped here.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch exc As Exception
            BAR_Global.DollarStatus = -999
        End Try


        ' The grid stays hidden until PAANZ_InitializeLayout completes and calls PAANZ.Show().
        PAANZ.Hide()

        Me.Text = "[" & BAR_Global.PA_FIRMA & "] · " & Me_Text

        Me.AutoScroll = True

        Me.iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        ' On screens less than 750 high, the form is shrunk to 50 below the screen height (720
        ' gives 670), and Panel1 is anchored left, top and right.
        If BAR_Global.SCREEN_VER < 750 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            Me.Height = BAR_Global.SCREEN_VER - 50
        End If

        L_HOLE_VG()

        L_HOLE_PA()

        ' After the grid is bound, dtKASPOA is replaced by a new table filled from a KASPOA query
        ' on FIRMA = -1, and daKASPOA keeps that query as its select command. The grid stays bound
        ' to the table L_HOLE_PA loaded.
        befArt = New System.Data.Odbc.OdbcCommand

        befArt.Parameters.Clear()
        Try
            befArt.Connection = cnnPGMKAIBS
            befArt.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = -1"
            befArt.CommandType = CommandType.Text
            daKASPOA.SelectCommand = befArt
            dtKASPOA = New System.Data.DataTable
            daKASPOA.Fill(dtKASPOA)
        Catch exc As Exception
            Dim st As New StackTrace()
            Dim Fehler = New GL.Fehlermeldung(st, exc, False, "")
            Exit Sub
        Finally
        End Try

        Try
            ' OdbcCommandBuilder derives the insert, update and delete commands from daKASPOA's
            ' current select command over KASPOA; passing True names the generated parameters
            ' after the columns.
            cbKASPOA = New OdbcCommandBuilder(daKASPOA)
            daKASPOA.InsertCommand = cbKASPOA.GetInsertCommand(True)
            daKASPOA.UpdateCommand = cbKASPOA.GetUpdateCommand(True)
            daKASPOA.DeleteCommand = cbKASPOA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler = New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' L_ANZ at the end of startup runs for NUMMER 1.
        H_NUMMER.Value = "1"

        UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
        UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY

        ' Tooltips stay enabled only when both BAR_Global.TOOLTIP_EIN and the tsm_TT menu item are
        ' on; with TOOLTIP_EIN off, the menu item is also unchecked.
        If BAR_Global.TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
        End If

        L_ANZ()

        StartMerker = False

    End Sub

    ''' <summary>
    ''' Sets fonts by case. SCHRIST 'Bold' gives 8-point bold, with 9-point bold for H_NUMMER.
    ''' Otherwise a checked tsm_SCHRIST gives 8-point bold. Otherwise SCHRIST 'Regular' gives
    ''' 8-point regular, with H_NUMMER at 8-point bold. Any other case leaves the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()

        If BAR_Global.SCHRIST = "Bold" Then
            ' Me.Controls lists only the form's direct children, so controls nested inside
            ' containers are not reached by these loops.
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf BAR_Global.SCHRIST = "Regular" Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
            H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        End If

    End Sub

End Class
