' Builds the display for the AZANZ grid and runs the form's startup sequence. L_START calls the
' start-up helpers and opens two ODBC connections. It hides and docks the three grids, runs the
' L_HOLE_* loaders and gives dtKABPRA its KABPRA query. It then generates the adapter's write
' commands and calls L_ANZ. AZANZ_InitializeLayout runs when the grid builds its layout. It styles
' the grid, sets up the nine known invoice columns and hides the rest, adds the sum footers, then
' applies any saved layout and translation before the grid is shown. Both routines rely on shared
' form state such as ZEBRA_EIN, dtKABPRA, the font-size menu items and the colour fields.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.GL
Imports CYLARIA.ENTW.GL.clsError
Partial Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when AZANZ builds its layout. It styles the grid, configures columns and footers, then
    ''' loads any saved layout, translates texts and shows the grid. Any exception in the main Try,
    ''' or in the active-row colouring, is reported and leaves the sub before AZANZ.Show. In that
    ''' case the grid stays hidden as L_START left it.
    ''' </summary>
    Private Sub AZANZ_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles AZANZ.InitializeLayout
        ' Layout der Rechnung auf die BestellKöpfe erstellen
        iBS_SetStatusText("Aufbereiten ...")
        ' Repaints the form so the status text is visible before the layout work starts.
        Refresh()

        Dim j As Integer

        ' ZEBRA_EIN switches between two colouring schemes. When it is on, iBSuGrid_InitFarben
        ' sets the grid colours and the active-row colours are applied further down. When it is
        ' off, solid borders and centred text are used here, and each known column gets the OZANZ
        ' colours in the loop below.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(AZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)

        Else
            AZANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            AZANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            AZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Try
            ' Bestellköpfe der Bestellung (Main)

            With e.Layout.Bands(0)
                ' One level and one hidden-header group "T1" hold every visible column on level 0,
                ' so the grid looks like a plain single-row table.
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False

                ' Spaltengruppen anlegen
                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True

                ' automatische Breitenanpassung auf Spaltenebene
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                ' neue nicht automatische Zeilen anzeigen
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' Row selectors show the row index as a number, and at most one row can be
                ' selected at a time.
                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex

                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable

                AZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                AZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Row height comes from azanz_zh. The font size comes from the first checked menu
                ' item in the order 9, 10, 11, 12, and 8 is used when none is checked. For
                ' example, if tsm_10 and tsm_12 are both checked, 10 wins because its branch is
                ' tested first.
                AZANZ.DisplayLayout.Override.DefaultRowHeight = azanz_zh
                If tsm_09.Checked Then
                    AZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                ElseIf tsm_10.Checked Then
                    AZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                ElseIf tsm_11.Checked Then
                    AZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                ElseIf tsm_12.Checked Then
                    AZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                Else
                    AZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                End If

                ' Rows cannot be deleted here, and the loop below sets every cell to NoEdit, so
                ' the grid only displays data.
                e.Layout.Override.AllowDelete = DefaultableBoolean.False

                ' Farben und Anzeigeoption des Grid-Inhalts

                Dim column As UltraGridColumn
                ' Each column is made read-only and put into group T1. It is then matched by its
                ' lower-cased key against the nine known keys. A known column gets its caption,
                ' width, alignment and tooltip. Any other column is hidden and kept out of the
                ' column chooser, so only these nine can ever be shown.
                For Each column In .Columns
                    column.CellActivation = Activation.NoEdit
                    column.Group = .Groups.Item("T1")
                    Select Case column.Key.ToLower
                        Case "aznr"
                            ' The caption carries the row count of dtKABPRA at the time the layout
                            ' runs, not the grid's visible row count. For example, a table with 3
                            ' rows gives "Nr. [3]".
                            column.Header.Caption = "Nr. [" & CStr(dtKABPRA.Rows.Count) & "]"
                            column.Width = 50
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = HAlign.Left
                            column.Header.ToolTipText = "Nummer der Abschlagsrechnung (1,2,...)"

                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0
                        Case "bnr"
                            column.Header.Caption = "Beleg-Nr."
                            column.Width = 70
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = HAlign.Left
                            column.Header.ToolTipText = "Belegnummer der Rechnung (Rechnungsnummer)"

                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0
                        Case "text"
                            column.Header.Caption = "Bezeichnung"
                            column.Width = 200
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = HAlign.Left
                            column.Header.ToolTipText = "Bezeichnung für diese Rechnung"

                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0
                        ' The money columns centre their header and right-align their values so
                        ' the amounts line up.
                        Case "sum_re"
                            column.Header.Caption = "Rechnung €"
                            column.Width = 100
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = HAlign.Right
                            column.Header.ToolTipText = "Rechnungssumme Brutto €"

                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0
                        Case "sum_er"
                            column.Header.Caption = "Erhalten €"
                            column.Width = 100
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = HAlign.Right

                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0
                        Case "sum_of"
                            column.Header.Caption = "Offen €"
                            column.Width = 100
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = HAlign.Right

                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0
                        Case "sum_ne"
                            column.Header.Caption = "Rechnungssumme Netto €"
                            column.Width = 100
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = HAlign.Right
                            column.Header.ToolTipText = "Rechnungssumme Netto"

                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0
                        Case "sum_mw"
                            column.Header.Caption = "MWSt €"
                            column.Width = 100
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = HAlign.Right
                            column.Header.ToolTipText = "Rechnungssumme MWSt"

                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0
                        ' The percentage column is narrower and, unlike the five money columns,
                        ' gets no sum footer below.
                        Case "sum_mp"
                            column.Header.Caption = "MWSt %"
                            column.Width = 60
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = HAlign.Right
                            column.Header.ToolTipText = "% Umsatzsteuer"

                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0
                        ' Hidden columns stay in the band and can still be used in code, but the
                        ' user cannot bring them back through the column chooser.
                        Case Else
                            column.Hidden = True
                            column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                    End Select
                Next

                ' Sets a fixed display order from 0 to 8, matching the order of the Select cases.
                ' Any exception raised in this block goes to the outer Catch.
                j = 0
                e.Layout.Bands(0).Columns("AZNR").Header.VisiblePosition = j
                j = j + 1
                e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = j
                j = j + 1
                e.Layout.Bands(0).Columns("TEXT").Header.VisiblePosition = j
                j = j + 1
                e.Layout.Bands(0).Columns("SUM_RE").Header.VisiblePosition = j
                j = j + 1
                e.Layout.Bands(0).Columns("SUM_ER").Header.VisiblePosition = j
                j = j + 1
                e.Layout.Bands(0).Columns("SUM_OF").Header.VisiblePosition = j
                j = j + 1
                e.Layout.Bands(0).Columns("SUM_NE").Header.VisiblePosition = j
                j = j + 1
                e.Layout.Bands(0).Columns("SUM_MW").Header.VisiblePosition = j
                j = j + 1
                e.Layout.Bands(0).Columns("SUM_MP").Header.VisiblePosition = j
                j = j + 1


                ' SummaryFooter , Anzahl der SummaryColumns
                e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
                ' Footer sums are shown at the bottom with no caption and no gap after the footer,
                ' in the FARBE_WIF colours.
                e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0
                e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

                ' This inner Try ignores any exception while the summaries are built, so the rest
                ' of the layout still completes without footers.
                Try
                    Cursor.Current = Cursors.WaitCursor

                    Dim zSummaryVal As SummarySettings = Nothing
                    Dim zSummaryVol As SummarySettings = Nothing
                    Dim zSummaryMvos As SummarySettings = Nothing
                    Dim zSummaryStk As SummarySettings = Nothing
                    Dim zSummaryMatrix As SummarySettings = Nothing

                    ' Summaries are added only when the band has none yet, so a repeated layout
                    ' initialisation does not stack duplicate footers. Five sums are created, for
                    ' SUM_RE, SUM_ER, SUM_OF, SUM_NE and SUM_MW. The format "{0:###,###,##0.00}"
                    ' always shows two decimals and at least one integer digit. For example,
                    ' 1234.5 prints as 1,234.50 under a culture with comma grouping, and 0 prints
                    ' as 0.00.
                    If .Summaries.Count = 0 Then
                        zSummaryVal = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("SUM_RE"))
                        zSummaryVal.DisplayFormat = "{0:###,###,##0.00}"
                        zSummaryVal.Appearance.TextHAlign = HAlign.Right
                        zSummaryVal.Appearance.TextVAlign = VAlign.Middle
                        zSummaryVal.Appearance.FontData.Bold = DefaultableBoolean.True
                        zSummaryVal.Tag = "" ' vorher C0 aber ist versteckt
                        zSummaryVal.Appearance.BackColor = FARBE_WIF_H
                        zSummaryVal.Appearance.BorderColor = FARBE_WIF_V

                        zSummaryVol = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("SUM_ER"))
                        zSummaryVol.DisplayFormat = "{0:###,###,##0.00}"
                        zSummaryVol.Appearance.TextHAlign = HAlign.Right
                        zSummaryVol.Appearance.TextVAlign = VAlign.Middle
                        zSummaryVol.Appearance.FontData.Bold = DefaultableBoolean.True
                        zSummaryVol.Tag = "" ' vorher C0 aber ist versteckt
                        zSummaryVol.Appearance.BackColor = FARBE_WIF_H
                        zSummaryVol.Appearance.BorderColor = FARBE_WIF_V

                        zSummaryMvos = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("SUM_OF"))
                        zSummaryMvos.DisplayFormat = "{0:###,###,##0.00}"
                        zSummaryMvos.Appearance.TextHAlign = HAlign.Right
                        zSummaryMvos.Appearance.TextVAlign = VAlign.Middle
                        zSummaryMvos.Appearance.FontData.Bold = DefaultableBoolean.True
                        zSummaryMvos.Tag = "" ' vorher C0 aber ist versteckt
                        zSummaryMvos.Appearance.BackColor = FARBE_WIF_H
                        zSummaryMvos.Appearance.BorderColor = FARBE_WIF_V

                        zSummaryStk = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("SUM_NE"))
                        zSummaryStk.DisplayFormat = "{0:###,###,##0.00}"
                        zSummaryStk.Appearance.TextHAlign = HAlign.Right
                        zSummaryStk.Appearance.TextVAlign = VAlign.Middle
                        zSummaryStk.Appearance.FontData.Bold = DefaultableBoolean.True
                        zSummaryStk.Tag = "" ' vorher C0 aber ist versteckt
                        zSummaryStk.Appearance.BackColor = FARBE_WIF_H
                        zSummaryStk.Appearance.BorderColor = FARBE_WIF_V

                        zSummaryMatrix = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("SUM_MW"))
                        zSummaryMatrix.DisplayFormat = "{0:###,###,##0.00}"
                        zSummaryMatrix.Appearance.TextHAlign = HAlign.Right
                        zSummaryMatrix.Appearance.TextVAlign = VAlign.Middle
                        zSummaryMatrix.Appearance.FontData.Bold = DefaultableBoolean.True
                        zSummaryMatrix.Tag = "" ' vorher C0 aber ist versteckt
                        zSummaryMatrix.Appearance.BackColor = FARBE_WIF_H
                        zSummaryMatrix.Appearance.BorderColor = FARBE_WIF_V
                    Else
                        ' When summaries already exist, they are left unchanged and no new footer
                        ' settings are applied.
                        zSummaryVal = .Summaries(0)
                        zSummaryVol = .Summaries(0)
                        zSummaryMvos = .Summaries(0)
                        zSummaryStk = .Summaries(0)
                        zSummaryMatrix = .Summaries(0)
                    End If

                Catch ex As Exception

                End Try

            End With

        Catch ex As Exception
            ' Reports the error with its stack trace and leaves before the translation and Show
            ' steps.
            Dim objError As New Fehlermeldung(New StackTrace(), ex, False, "")

            Exit Sub
        End Try

        ' Active-row colours are set for every band, but only in zebra mode, to match the
        ' colouring chosen at the top.
        If ZEBRA_EIN Then
            Try
                Dim band As UltraGridBand
                For Each band In AZANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next band

            Catch ex As Exception
                Dim objError As New Fehlermeldung(New StackTrace(), ex, False, "")

                Exit Sub
            End Try
        End If

        ' The saved layout is loaded after the defaults above, so the user's stored column
        ' settings override them.
        If AZANZ.iBSLayoutVerwalten = True Then
            AZANZ.iBSLayoutLaden()
        End If

        ' Texte wo sie noch nicht vorhanden sind übersetzen
        GL.iBSTranslate.iBSTranslateGrid(AZANZ)

        ' Translation runs before the grid is made visible. Show is the only shown step that
        ' reveals AZANZ after L_START hides it.
        AZANZ.Show()

    End Sub

    ''' <summary>
    ''' Startup sequence for the form. Helper calls come first, then the database connections, then
    ''' the window setup and the L_HOLE_* loaders. After that it builds the KABPRA adapter and its
    ''' write commands, and finally calls L_ANZ. Any early Exit Sub skips the last block, which
    ''' leaves StartMerker True and the tooltip settings unapplied.
    ''' </summary>
    Private Sub L_START()
        Dim dcomm As OdbcCommand
        Dim aa As Integer

        ' START_INI, L_SCHRIST and PALAB run before anything else, ahead of the connection and
        ' data loading below.
        START_INI()
        L_SCHRIST()

        PALAB(Me)
        FBANZ.Visible = False

        ' StartMerker stays True for the whole startup and is only reset at the very end.
        StartMerker = True

        UPB.Visible = False

        ' A failure to open either connection does not throw. It sets DollarStatus to -999, which
        ' the check after L_HOLE_VG turns into closing the form.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
        End Try

        ' All three grids start hidden and docked to fill. Each one becomes visible later, as
        ' AZANZ does through its InitializeLayout handler.
        AZANZ.Hide()
        AZANZ.Dock = DockStyle.Fill
        OPANZ.Hide()
        OPANZ.Dock = DockStyle.Fill
        UMANZ.Hide()
        UMANZ.Dock = DockStyle.Fill

        Me.Text = Me_Text
        Me.AutoScroll = True
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        AutoScaleMode = AutoScaleMode.Dpi
        ' On small screens the form height is cut to SCREEN_VER minus 50, and Panel1 is anchored
        ' left, right and top. For example, SCREEN_VER 700 gives a height of 650.
        If SCREEN_VER < 720 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            Height = SCREEN_VER - 50
        End If
        ' L_HOLE_VG runs first. The DollarStatus check after it catches both a failed connection
        ' and any negative status L_HOLE_VG leaves. Only then do the other loaders run, in the
        ' order KT, BK, KZ, AZ.
        L_HOLE_VG()
        If DollarStatus < 0 Then
            Me.Close()
            Exit Sub
        End If
        L_HOLE_KT()
        L_HOLE_BK()

        L_HOLE_KZ()
        L_HOLE_AZ()

        ' With tsm_LEISTUNG unchecked, L_LEISTUNG is skipped and its label and total field are
        ' hidden.
        If tsm_LEISTUNG.Checked Then
            L_LEISTUNG()
        Else
            IBSLabel10.Visible = False
            A_TOTAL.Visible = False
        End If

        ' Kopfdaten aus Rechnungsköpfen ermitteln

        dcomm = New OdbcCommand
        ' Selects KABPRA rows with FIRMA = -1. This gives dtKABPRA the table's columns and only
        ' the rows matching that filter.
        dcomm.Parameters.Clear()
        Try
            With dcomm
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRA " &
                          "WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With

            ' The adapter keeps this select command, and the command builder below derives its
            ' write commands from it. dtKABPRA is replaced with a new table on each run.
            daKABPRA.SelectCommand = dcomm
            dtKABPRA = New DataTable
            daKABPRA.Fill(dtKABPRA)

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace(), ex, False, "")

            Exit Sub

        Finally

        End Try

        Try
            ' OdbcCommandBuilder generates insert, update and delete statements from the select
            ' command, and passing True names the parameters after the columns. If this throws,
            ' the error is reported and L_ANZ is never reached.
            cbKABPRA = New OdbcCommandBuilder(daKABPRA)
            daKABPRA.InsertCommand = cbKABPRA.GetInsertCommand(True)
            daKABPRA.UpdateCommand = cbKABPRA.GetUpdateCommand(True)
            daKABPRA.DeleteCommand = cbKABPRA.GetDeleteCommand(True)


        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace(), ex, False, "")

            Exit Sub

        Finally

        End Try

        ' Starts the display with L_ANZ using mode value 1.
        aa = 1
        L_ANZ(aa)

        StartMerker = False

        ' Tooltips end up enabled only when TOOLTIP_EIN is on and tsm_TT is checked. When
        ' TOOLTIP_EIN is off, the menu item is also unchecked. In every case the delay is set from
        ' TT_DELAY.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        If Not TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Not tsm_TT.Checked Then
                UTOOLTIP.Enabled = False
            End If
        End If

    End Sub


End Class
