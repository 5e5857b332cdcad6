' Loads the positions stored in KABGOZ for the current PR_FIRMA, PROJEKT_NR and GEWERK_NR, looks
' each one up in KABPOS, and shows the result in the GOANZ grid with a mark checkbox per row.
' L_HOLE_GO fills dtGO and binds it. The binding raises GOANZ_InitializeLayout, which styles the
' columns by key, so the column keys created in L_HOLE_GO must match the keys the layout and event
' handlers look up. The MAR column holds the marking state, and a click or the Space key toggles
' it. Activating a row moves the OZANZ grid to the same OZ and enables F12.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports GL.iBSTranslate

Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Rebuilds dtGO from scratch on each call, then continues with L_HOLE_BILI and L_HOLE_BI,
    ''' unless there are no positions.
    ''' </summary>
    Private Sub L_HOLE_GO()

        dtGO.Clear()

        iBS_SetStatusText("Einlesen Gewerkepositionen...")

        ' Both grids are unbound before reloading, so the later rebinding of GOANZ starts from an
        ' empty source and raises its layout initialisation again.
        GOANZ.DataSource = Nothing
        BIANZ.DataSource = Nothing

        Dim cmdX As New Odbc.OdbcCommand
        Dim cmdY As New Odbc.OdbcCommand

        Try

            cmdX.Connection = cnnPGMKAIBS
            ' Only rows with SUB = 0 are read, sorted by OZ, so the grid shows positions in OZ
            ' order.
            cmdX.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ? ORDER BY OZ"

            ' ODBC binds the ? placeholders by position, not by parameter name, so these Add calls
            ' must stay in the same order as the placeholders in the SQL text.
            cmdX.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdX.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdX.Parameters.Add("GEWERK", OdbcType.Char).Value = GEWERK_NR
            cmdX.Parameters.Add("SUB", OdbcType.Int).Value = 0
            cmdX.CommandType = CommandType.Text

            daKABGOZ.SelectCommand = cmdX

            ' A fresh table per load keeps Fill from appending to rows left over from a previous
            ' call.
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)

            ' With no positions, both grids stay hidden and the user gets an instruction dialog.
            ' Exit Sub then skips the progress bar shutdown and the L_HOLE_BILI/L_HOLE_BI calls,
            ' although Finally still disposes both commands.
            If dtKABGOZ.Rows.Count = 0 Then
                GOANZ.Hide()
                BIANZ.Hide()
                ASKText = ""
                ' T0 to T5 are the dialog's text lines and B0 to B5 its buttons. Only B0 gets a
                ' caption, so the dialog offers a single OK. DollarStatus is reset just before ASK
                ' is called.
                PutItemID(ASKText, "T0", "Markieren Sie jetzt diejenigen Positionen, die zu dem Gewerk:")
                PutItemID(ASKText, "T1", "'" & GEWERK_NR & " · " & GEWERK_BZ & "'")
                PutItemID(ASKText, "T2", "hinzugefügt werden sollen!")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "Anschließend diese markierten Positionen mit 'F8' diesem Gewerk zuordnen.")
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
                Exit Sub
            End If

            ' The progress display gets the row count, which matches the single UPB.PerformStep
            ' made for each row in the loop below.
            L_PB_ANZ("EIN", dtKABGOZ.Rows.Count)

            ' The column order here must match the value array added per row, and the keys must
            ' match those used in GOANZ_InitializeLayout and the event handlers.
            dtGO.Columns.Clear()
            dtGO.Columns.Add("MAR", GetType(System.Boolean))
            dtGO.Columns.Add("OZ_", GetType(System.String))
            dtGO.Columns.Add("DOZ", GetType(System.String))
            dtGO.Columns.Add("LVM", GetType(System.String))
            dtGO.Columns.Add("DIM", GetType(System.String))
            dtGO.Columns.Add("TEX", GetType(System.String))
            dtGO.Columns.Add("LTE", GetType(System.String))

            Dim OZ As String = ""
            Dim DOZ As String = ""
            Dim LVM As String = ""
            Dim [DIM] As String = ""
            Dim TEX As String = ""
            Dim LTE As String = ""

            For i = 0 To dtKABGOZ.Rows.Count - 1

                UPB.PerformStep()

                ' cmdY is reused for every row. Without clearing, each pass would add three more
                ' parameters, and the positional placeholders would no longer line up with the
                ' values.
                cmdY.Parameters.Clear()
                cmdY.Connection = cnnPGMKAIBS
                cmdY.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdY.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdY.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdY.Parameters.Add("OZ", OdbcType.Char).Value = dtKABGOZ.Rows(i)("OZ")
                cmdY.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdY

                dtKABPOS = New DataTable
                ' One extra KABPOS query runs per KABGOZ row, so N positions cost N + 1 queries in
                ' total.
                daKABPOS.Fill(dtKABPOS)

                ' OZ keeps the raw key from KABGOZ. DOZ, the call's last argument, is stored as
                ' the displayed OZ.
                OZ = dtKABGOZ.Rows(i)("OZ")
                KAS113.KAS113_LSHIFT(OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, DOZ)

                ' These fields are reset for each row, so a position missing from KABPOS does not
                ' show values from the row before it.
                LVM = ""
                [DIM] = ""
                TEX = ""
                LTE = ""

                ' A KABGOZ entry with no KABPOS match is still listed, with a notice as its text
                ' and blank quantity, unit and long text.
                If dtKABPOS.Rows.Count = 0 Then

                    TEX = "Die Position ist nicht (mehr) vorhanden"
                Else
                    ' The format keeps at least one integer digit and three decimals, with the
                    ' current culture's separators: 1234.5 becomes 1,234.500 and 0 becomes 0.000.
                    LVM = iBSDec(dtKABPOS.Rows(0)("LV_MENGE")).ToString("###,###,##0.000")
                    [DIM] = iBSStr(dtKABPOS.Rows(0)("DIM")).Trim
                    ' Only the first KABPOS row is used. TEX joins the short text, a blank line
                    ' and the long text, while LTE holds the long text alone.
                    TEX = iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim & vbCrLf & vbCrLf & iBSStr(dtKABPOS.Rows(0)("LANG")).Trim
                    LTE = iBSStr(dtKABPOS.Rows(0)("LANG")).Trim
                End If

                ' Every row starts unmarked. The array order follows the column order defined
                ' above.
                dtGO.Rows.Add(New Object() {False, OZ, DOZ, LVM, [DIM], TEX, LTE})

            Next i

            ' Setting the DataSource raises GOANZ_InitializeLayout, which relies on the columns
            ' built above.
            GOANZ.DataSource = dtGO

            GOANZ.Show()

            iBS_SetStatusText("")

            Me.Refresh()

        Catch ex As Exception

            ' The error is reported and execution continues after End Try, so the progress display
            ' is switched off and the two follow-up loads still run.
            Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        Finally

            ' Finally also runs on the early Exit Sub for an empty result, so the commands are
            ' disposed on every path.
            If cmdX IsNot Nothing Then

                cmdX.Dispose()

            End If

            If cmdY IsNot Nothing Then

                cmdY.Dispose()

            End If

        End Try

        ' This point is reached after a normal or a failed load, but not after the empty-result
        ' exit.
        L_PB_ANZ("AUS", 0)

        ' L_HOLE_BILI receives GEWERK_NR and L_HOLE_BI is called afterwards, in this order.
        L_HOLE_BILI(GEWERK_NR)

        L_HOLE_BI()

    End Sub

    ''' <summary>
    ''' Each newly activated row enables F12 and moves the OZANZ grid to the same position.
    ''' </summary>
    Private Sub GOANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles GOANZ.AfterRowActivate

        F12.Enabled = True

        Dim ri As UltraGridRow

        For Each ri In OZANZ.Rows

            ' The match uses the hidden raw OZ_ value, not the displayed DOZ. The first OZANZ row
            ' whose OZ__ equals it is activated and selected, and OZANZ is left unchanged if none
            ' matches.
            If ri.Cells("OZ__").Value = GOANZ.ActiveRow.Cells("OZ_").Value Then

                ri.Activated = True
                ri.Selected = True

                Exit For
            End If

        Next ri

    End Sub

    Private Sub GOANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GOANZ.KeyDown

        ' Only the handled keys set e.Handled. The empty cases leave the grid's own handling in
        ' place.
        Select Case e.KeyValue

            Case Keys.Up

                ' Shift and Ctrl are passed as False, so moving up or down changes the active cell
                ' without extending the selection.
                GOANZ.PerformAction(UltraGridAction.AboveCell, False, False)

                e.Handled = True

            Case Keys.Down

                GOANZ.PerformAction(UltraGridAction.BelowCell, False, False)

                e.Handled = True

            ' Right, Left, End and Home have no code, so the grid handles them by default.
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

                GOANZ.PerformAction(UltraGridAction.PageDownCell, False, False)

                e.Handled = True

            Case Keys.PageUp

                GOANZ.PerformAction(UltraGridAction.PageUpCell, False, False)

                e.Handled = True

            Case Keys.Enter

                ' Enter moves to the cell below with Shift and Ctrl passed as True, unlike the
                ' Down key.
                GOANZ.PerformAction(UltraGridAction.BelowCell, True, True)

                e.Handled = True

            Case Keys.End

            Case Keys.Space

                ' Space flips only the MAR value and then moves down, so repeated presses mark
                ' consecutive rows. Unlike a click, it does not change the row's selection or back
                ' colour.
                If GOANZ.ActiveRow.Cells("MAR").Value = True Then
                    GOANZ.ActiveRow.Cells("MAR").Value = False
                Else
                    GOANZ.ActiveRow.Cells("MAR").Value = True
                End If

                GOANZ.PerformAction(UltraGridAction.BelowCell, False, False)

                e.Handled = True

            Case Keys.Home

        End Select

    End Sub

    ''' <summary>
    ''' A click toggles MAR together with the row's selection and colour, so marked rows show in
    ''' Aqua and unmarked rows return to POANZ_FARBE_H1.
    ''' </summary>
    Private Sub GOANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles GOANZ.ClickCell

        ' While StartMerker is set, clicks are ignored.
        If StartMerker = True Then Exit Sub

        If GOANZ.ActiveRow Is Nothing Then Exit Sub

        If GOANZ.ActiveRow.Cells("MAR").Value = True Then
            GOANZ.ActiveRow.Cells("MAR").Value = False
            GOANZ.ActiveRow.Selected = False
            GOANZ.ActiveRow.Appearance.BackColor = POANZ_FARBE_H1
        Else
            GOANZ.ActiveRow.Cells("MAR").Value = True
            GOANZ.ActiveRow.Selected = True
            GOANZ.ActiveRow.Appearance.BackColor = Color.Aqua
        End If

    End Sub

    ''' <summary>
    ''' Runs when GOANZ is bound. It sets the grid-wide look, styles each dtGO column by key, orders
    ''' the visible columns, then translates, shows the grid and loads its layout.
    ''' </summary>
    Private Sub GOANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles GOANZ.InitializeLayout

        Dim ixxC As Integer

        iBS_SetStatusText("Aufbereiten Positionsanzeige...")

        Me.Refresh()

        ' With ZEBRA_EIN on, colours come from iBSuGrid_InitFarben. Otherwise solid cell and row
        ' borders are used, and the individual columns below get their own colours.
        If ZEBRA_EIN Then

            iBSuGrid_InitFarben(GOANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)

        Else

            GOANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid

            GOANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid

            GOANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        End If

        iBS_SetStatusText("Aufbereiten Positionsanzeige...")

        Me.Refresh()

        Try

            ' A single group T1 with LevelCount 1 puts every column into one group on one level.
            ' The group header is hidden.
            With e.Layout.Bands(0)

                .Override.HeaderClickAction = HeaderClickAction.SortMulti

                .Override.HeaderAppearance.FontData.Bold = DefaultableBoolean.True

                .LevelCount = 1

                .Groups.Clear()

                .GroupHeadersVisible = False

                .Groups.Add("T1")

            End With

            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False

            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex

            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default

            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32

            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness

            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue

            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue

            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

            ' Cell selection is extended up to 10000 cells, while whole-row and whole-column
            ' selection are turned off.
            e.Layout.Override.MaxSelectedCells = 10000

            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

            e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFixed

            e.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False

            ' goanz_zh sets the default row height. With AutoFixed sizing and single-line cells,
            ' rows keep a uniform height.
            Me.GOANZ.DisplayLayout.Override.DefaultRowHeight = goanz_zh

            Me.GOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.GOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            e.Layout.Override.SelectTypeCell = SelectType.Extended
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.None

            e.Layout.Override.CellClickAction = CellClickAction.CellSelect

            With e.Layout.Bands(0)

                .Columns("MAR").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("MAR").Group = .Groups("T1")
                .Columns("MAR").Level = 0

                ' alle Spalten

                Dim SP As ColumnEnumerator

                SP = .Columns.GetEnumerator

                Dim UCO As UltraGridColumn

                Dim Spalte As String

                ' Each column is first made non-editable and placed in group T1. The Select Case
                ' below then overrides this per column.
                While SP.MoveNext
                    UCO = SP.Current
                    UCO.CellActivation = Activation.NoEdit
                    UCO.Group = .Groups("T1")

                    ' The key is lower-cased so that keys such as "MAR" and "DOZ" match the
                    ' lower-case cases.
                    Spalte = UCO.Key.ToLower
                    '
                    '#####################################################
                    Select Case Spalte
                        '#####################################################
                        Case "mar"

                            UCO.Header.Caption = ""
                            ' The MAR header shows an image instead of a caption. Its tooltip
                            ' refers to F12 for the marked rows.
                            UCO.Header.Appearance.Image = My.Resources.stop_32
                            UCO.Header.Appearance.ImageHAlign = HAlign.Center
                            UCO.Header.ToolTipText = "Aktiviert: Diese markierte Position wird gelöscht [-->F12]."
                            UCO.Header.Appearance.TextHAlign = HAlign.Center
                            UCO.Header.Appearance.BackColor = HeaderFarbe
                            UCO.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            UCO.Width = 20
                            ' AllowEdit overrides the NoEdit set above, so the checkbox can be
                            ' toggled in the grid.
                            UCO.CellActivation = Activation.AllowEdit
                            UCO.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                UCO.CellAppearance.ForeColor = TLANZ_FARBE_V
                                UCO.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            UCO.AllowRowFiltering = DefaultableBoolean.False
                            UCO.Level = 0
                            UCO.TabStop = True

                            '#####################################################
                        Case "doz"
                            '#####################################################

                            UCO.Header.Caption = "OZ"
                            UCO.Width = 70
                            UCO.Header.Appearance.TextHAlign = HAlign.Center
                            UCO.Header.Appearance.BackColor = HeaderFarbe
                            UCO.CellAppearance.TextHAlign = HAlign.Left
                            UCO.CellActivation = Activation.NoEdit
                            If ZEBRA_EIN = False Then
                                UCO.CellAppearance.ForeColor = POANZ_FARBE_V1
                                UCO.CellAppearance.BackColor = POANZ_FARBE_H1
                            End If

                            UCO.AllowRowFiltering = DefaultableBoolean.False

                            UCO.TabStop = False

                            UCO.Level = 0

                            '#####################################################
                        Case "lvm"
                            '#####################################################

                            UCO.Header.Caption = "LV Menge"
                            UCO.Width = 60
                            UCO.Header.Appearance.TextHAlign = HAlign.Center
                            UCO.Header.Appearance.BackColor = HeaderFarbe
                            UCO.CellAppearance.TextHAlign = HAlign.Right
                            ' ActivateOnly lets the quantity cell take focus without being edited.
                            UCO.CellActivation = Activation.ActivateOnly
                            If ZEBRA_EIN = False Then
                                UCO.CellAppearance.ForeColor = POANZ_FARBE_V1
                                UCO.CellAppearance.BackColor = POANZ_FARBE_H1
                            End If
                            UCO.AllowRowFiltering = DefaultableBoolean.False
                            UCO.TabStop = False
                            UCO.Level = 0

                            '#####################################################
                        Case "dim"
                            '#####################################################

                            UCO.Header.Caption = "ME"
                            UCO.Width = 40
                            UCO.Header.Appearance.TextHAlign = HAlign.Center
                            UCO.Header.Appearance.BackColor = HeaderFarbe
                            UCO.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                UCO.CellAppearance.ForeColor = POANZ_FARBE_V1
                                UCO.CellAppearance.BackColor = POANZ_FARBE_H1
                            End If
                            UCO.AllowRowFiltering = DefaultableBoolean.False
                            UCO.TabStop = False
                            UCO.Level = 0

                            '#####################################################
                        Case "tex"
                            '#####################################################

                            UCO.Header.Caption = "Positionen von: " & GEWERK_NR & " - " & GEWERK_BZ

                            UCO.Width = 190

                            ' The TEX header names GEWERK_NR and GEWERK_BZ, so it reflects the
                            ' values current when the layout is initialised.
                            UCO.Header.Appearance.TextHAlign = HAlign.Left

                            UCO.Header.Appearance.BackColor = HeaderFarbe

                            UCO.CellAppearance.TextHAlign = HAlign.Left

                            UCO.CellMultiLine = DefaultableBoolean.False

                            If ZEBRA_EIN = False Then
                                UCO.CellAppearance.ForeColor = POANZ_FARBE_V1
                                UCO.CellAppearance.BackColor = POANZ_FARBE_H1
                            End If

                            UCO.AllowRowFiltering = DefaultableBoolean.False

                            UCO.TabStop = False

                            UCO.Level = 0

                            '#####################################################
                        Case Else
                            '#####################################################

                            UCO.Hidden = True
                            ' OZ_ and LTE land here, hidden and excluded from the column chooser.
                            ' OZ_ is still read by GOANZ_AfterRowActivate.
                            UCO.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                    End Select
                    '#####################################################

                End While

                ' The visible order is fixed as MAR, DOZ, LVM, DIM, TEX, at positions 0 to 4.
                ixxC = 0

                e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = ixxC : ixxC = ixxC + 1

                e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = ixxC : ixxC = ixxC + 1

                e.Layout.Bands(0).Columns("LVM").Header.VisiblePosition = ixxC : ixxC = ixxC + 1

                e.Layout.Bands(0).Columns("DIM").Header.VisiblePosition = ixxC : ixxC = ixxC + 1

                e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = ixxC : ixxC = ixxC + 1

            End With

        Catch ex As Exception

            ' Leaving here skips the active-row colours, the translation, Show and the layout
            ' loading.
            Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

            Exit Sub

        End Try

        '###########################################################################################

        If ZEBRA_EIN = True Then

            ' With zebra colours on, the active-row colours are set on every band's Override.
            Try

                Dim rowProp As UltraGridOverride

                Dim band__ As UltraGridBand

                For Each band__ In Me.GOANZ.DisplayLayout.Bands

                    rowProp = band__.Override

                    rowProp.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    rowProp.ActiveRowAppearance.BackColor = AKT_ZEILE_H

                Next

            Catch ex As Exception

                Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

                Exit Sub

            End Try

        End If

        ' Translation and Show come after all defaults are set. The layout loading runs last, so
        ' its changes are applied on top of these settings.
        iBSTranslateGrid(GOANZ)

        GOANZ.Show()

        If GOANZ.iBSLayoutVerwalten = True Then
            GOANZ.iBSLayoutLaden()
        End If

    End Sub

End Class
