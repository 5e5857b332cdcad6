' Configures the editing grid SPEIN and runs the form's start-up sequence. SPEIN_InitializeLayout
' styles the grid in one of two colour modes and puts every column into one group, "T1". It keeps
' nine known columns visible, with captions, widths, masks and edit rights, and hides all others.
' It then fixes the column order, loads a stored layout when the grid manages one, and passes the
' grid to the translation routine. L_START sets fonts through L_SCHRIST, opens both ODBC
' connections, loads KABPRI and builds its insert, update and delete commands, reads settings, and
' finally puts the first row's BIE cell into edit mode.
Partial Class KABSP111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' When ZEBRA_EIN is set, grid-wide colours come from iBSuGrid_InitFarben, and each "If Not
    ''' ZEBRA_EIN" block in the column loop is skipped. Otherwise the grid gets solid cell and row
    ''' borders, and each visible column gets its own foreground and background colour in the Select
    ''' Case below.
    ''' </summary>
    Private Sub SPEIN_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles SPEIN.InitializeLayout
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(SPEIN, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            SPEIN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            SPEIN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            SPEIN.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        Try
            ' Band 0 gets a single level and one group, T1, whose header is hidden. Every column
            ' is later put into this group, so it only holds the columns and never shows a header
            ' of its own.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With
            e.Layout.GroupByBox.Hidden = True
            ' ResizeAllColumns stretches or shrinks all columns to fill the grid's width, so the
            ' Width values set below act as relative sizes rather than exact pixels.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            ' Empty rows are drawn below the data, so the grid looks filled even when it has few
            ' records.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' Selection is limited to one row at a time. Together with CellSelect on click, the
            ' user works on single cells rather than row ranges.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
            SPEIN.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            SPEIN.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            SPEIN.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            SPEIN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            SPEIN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            ' spein_zh sets the default row height for all rows.
            SPEIN.DisplayLayout.Override.DefaultRowHeight = spein_zh
            ' Font size comes from the first checked menu item, tested in the order 9, 10, 11, 12.
            ' For example, if both tsm_10 and tsm_12 are checked, 10 points wins. If none is
            ' checked, the size is 8 points.
            If tsm_09.Checked = True Then
                SPEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                SPEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                SPEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                SPEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                SPEIN.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If
            With e.Layout.Bands(0)
                ' MAR is made a check box column here, before the loop. Its header, width and
                ' colours are set in the "mar" case below.
                .Columns("MAR").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("MAR").Group = .Groups("T1")
                .Columns("MAR").Level = 0

                Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
                ' Each column first gets AllowEdit and group T1, and the Select Case then sets the
                ' details per column. Keys are compared in lower case, so "BIE" falls into the
                ' "bie" branch. A column whose key matches none of the nine cases is hidden and
                ' kept out of the column chooser.
                For Each column In .Columns
                    column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    column.Group = .Groups("T1")
                    Select Case column.Key.ToLower
                        Case "bie"
                            column.Header.Caption = "Bieter"
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            column.Header.Appearance.BackColor = HeaderFarbe
                            ' BIE and KOM share the width ypix.
                            column.Width = ypix
                            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ' MaxLength limits typed input to 80 characters.
                            column.MaxLength = 80
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                            column.TabStop = True
                        Case "sum"
                            column.Header.Caption = "Angebotssumme"
                            column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 60
                            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            ' N2 shows two decimals. The mask accepts a sign, up to nine integer
                            ' digits with group separators, and two decimals, for example
                            ' -123,456,789.12. SUM, ABP, NEU, PRO and NA_ all use this same format
                            ' and mask.
                            column.Format = "N2"
                            column.MaskInput = "-nnn,nnn,nnn.nn"
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                            column.TabStop = True
                        Case "abp"
                            column.Header.Caption = "Abgebot %"
                            column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 60
                            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            column.Format = "N2"
                            column.MaskInput = "-nnn,nnn,nnn.nn"
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                            column.TabStop = True
                        Case "neu"
                            column.Header.Caption = "Neue Summe"
                            column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 60
                            ' NEU and PRO are ActivateOnly, so the user can focus and select these
                            ' cells but cannot type into them; only code changes their values.
                            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            column.Format = "N2"
                            column.MaskInput = "-nnn,nnn,nnn.nn"
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                            column.TabStop = True
                        Case "pro"
                            column.Header.Caption = "%"
                            column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            ' PRO gets half the width of the other numeric columns: 30 against 60.
                            column.Width = 30
                            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            column.Format = "N2"
                            column.MaskInput = "-nnn,nnn,nnn.nn"
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                            column.TabStop = True
                        Case "na_"
                            column.Header.Caption = "Nebenangebot"
                            column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 60
                            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            column.Format = "N2"
                            column.MaskInput = "-nnn,nnn,nnn.nn"
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                            column.TabStop = True
                        ' Unlike the other visible columns, WIV uses the OZANZ colour pair and
                        ' keeps its own tooltip. It also sets no TabStop, format or mask.
                        Case "wiv"
                            column.Header.Caption = "Wiedervorlage"
                            column.Header.ToolTipText = "Wiedervorlagedatum"
                            column.Width = 70
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                        Case "kom"
                            column.Header.Caption = "Kommentar"
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = ypix
                            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.MaxLength = 255
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                            column.TabStop = True
                        Case "mar"
                            ' The header shows only the trash image. Its tooltip tells the user
                            ' that rows checked here are deleted on save.
                            column.Header.Caption = ""
                            column.Header.Appearance.Image = My.Resources.trash_16
                            column.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            column.Header.ToolTipText = "Aktiviert: Dieser so markierte Satz wird beim Speichern gelöscht."
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            ' Bold applies to the cell font of this check box column.
                            column.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            ' fx gives the width of the check box column.
                            column.Width = fx
                            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                            column.TabStop = True
                        Case Else
                            ' Hiding the column and excluding it from the column chooser keeps it
                            ' from being shown again through the chooser.
                            column.Hidden = True
                            column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next
            End With

            ' The counter numbers the columns 0 to 8, in the order BIE, WIV, KOM, SUM, ABP, NEU,
            ' PRO, NA_, MAR, which differs from the order of the Select Case. Keys are looked up
            ' in upper case here. If a key is missing, the lookup throws, and the Catch below ends
            ' the method before the layout is loaded.
            Dim vis As Integer = 0
            e.Layout.Bands(0).Columns("BIE").Header.VisiblePosition = vis
            vis += 1
            e.Layout.Bands(0).Columns("WIV").Header.VisiblePosition = vis
            vis += 1
            e.Layout.Bands(0).Columns("KOM").Header.VisiblePosition = vis
            vis += 1
            e.Layout.Bands(0).Columns("SUM").Header.VisiblePosition = vis
            vis += 1
            e.Layout.Bands(0).Columns("ABP").Header.VisiblePosition = vis
            vis += 1
            e.Layout.Bands(0).Columns("NEU").Header.VisiblePosition = vis
            vis += 1
            e.Layout.Bands(0).Columns("PRO").Header.VisiblePosition = vis
            vis += 1
            e.Layout.Bands(0).Columns("NA_").Header.VisiblePosition = vis
            vis += 1
            e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = vis
            vis += 1
        Catch ex As Exception
            ' On any failure in the layout setup, the error is reported and the method ends. The
            ' active-row colours, the Azure active cell, the stored layout and the translation are
            ' then all skipped.
            Dim st As New StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
        If ZEBRA_EIN Then
            Try
                Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
                ' In zebra mode, the active row's colours are set on every band, not only band 0.
                For Each band In SPEIN.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next band
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If
        ' Azure is set after both colour modes, so the active cell's background is the same in
        ' either mode.
        e.Layout.Override.ActiveCellAppearance.BackColor = System.Drawing.Color.Azure
        ' The stored layout is loaded after all defaults are set, so a user's saved column
        ' settings replace the defaults above. The translation call runs last, on the grid as
        ' finally configured.
        If SPEIN.iBSLayoutVerwalten Then
            SPEIN.iBSLayoutLaden()
        End If
        GL.iBSTranslate.iBSTranslateGrid(SPEIN)
    End Sub

    ''' <summary>
    ''' Start-up runs in a fixed order: the INI step and fonts first, then the database connections,
    ''' then the table and settings loads, and focus on the grid last.
    ''' </summary>
    Private Sub L_START()    'Hauptpgm Start

        Call START_INI()
        Call L_SCHRIST()

        'StartCode-BEGIN ################################################################

        PALAB(Me)

        ' StartMerker is set before anything can fail, so it stays True even when start-up ends
        ' early below.
        StartMerker = True
        ' Initial visibility: SUEIN is shown, while BIANZ, the Excel button and the print panel
        ' are hidden until later.
        BIANZ.Hide()
        SUEIN.Show()
        B_Excel.Hide()
        PANEL_DRUCK.Hide()

        Try
            ' Both connections are opened in one Try, so a failure in either one stops start-up at
            ' this point.
            cnnPGMDBIBS.ConnectionString = cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' A failed open is reported and ends start-up. DollarStatus records the failure, and
            ' no later step runs against these connections.
            DollarStatus = -999
            Dim st As New Diagnostics.StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        SPEIN.Hide()
        Me.Text = Me_Text

        Me.AutoScroll = True
        ' A width of 9999 lets the status text use the full width of the strip.
        Me.iBS_SetStatusTextWidth(9999)

        ' Farben unten rechts
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        Me.AutoScaleMode = AutoScaleMode.Dpi
        ' On screens with a height below 743, the panel is anchored left, top and right but not
        ' bottom, so it keeps its height, and the form is made 50 pixels shorter than the screen.
        ' For example, a height of 720 gives a form height of 670.
        If SCREEN_VER < 743 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        ' Progress Balken Länge berechnen
        Call L_PB_ANZ("AUS", 0)

        ' UMSATZSTEUER, WÄHRUNG aus KABVAR holen
        Call L_HOLE_VG()

        ' Preis einhieten aus KABVAR holen
        Call L_HOLE_PR()

        ' BAUHERRENZUSATZ und BAUBETREUERNAME aus KABVAR holen und Variable MEOPE zuweisen
        Call L_HOLE_BA()

        ' One command object serves as the SelectCommand of daKABPRI. The command builder below
        ' derives the other commands from it.
        Dim kmd As New Odbc.OdbcCommand

        kmd.Parameters.Clear()

        Try
            ' KABPRI füllen
            kmd.Connection = cnnPGMKAIBS
            ' The filter FIRMA = -1 fills dtKABPRI with only the rows that carry that value. The
            ' table still gets the full column set that the builder and later updates rely on.
            kmd.CommandText = "SELECT * FROM KABPRI WHERE FIRMA = -1"
            kmd.CommandType = CommandType.Text
            daKABPRI.SelectCommand = kmd
            dtKABPRI = New DataTable

            ' dtKABPRI is created anew before Fill, so any rows from an earlier load are dropped.
            daKABPRI.Fill(dtKABPRI)

        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Try
            ' The command builder needs daKABPRI.SelectCommand to be set first, which is why this
            ' step follows the fill. Passing True makes the generated parameters use column names.
            ' If building fails, the error is reported and start-up ends without the adapter's
            ' write commands.
            cbKABPRI = New Odbc.OdbcCommandBuilder(daKABPRI)
            daKABPRI.InsertCommand() = cbKABPRI.GetInsertCommand(True)
            daKABPRI.UpdateCommand() = cbKABPRI.GetUpdateCommand(True)
            daKABPRI.DeleteCommand() = cbKABPRI.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try


        A_AG.Appearance.ForeColor = FARBE_WIF_V
        A_AG.Appearance.BackColor = FARBE_WIF_H
        ' A_AG shows BAUHERR_ANZ in the FARBE_WIF colour pair.
        A_AG.Value = BAUHERR_ANZ

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' Tooltips stay on only when TOOLTIP_EIN is True and the menu item tsm_TT is checked. When
        ' TOOLTIP_EIN is False, the menu item is also unchecked, so the menu matches the setting.
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        ' HeaderFarbe
        tst_INI.BackColor = HeaderFarbe

        ' DRUVOR_KOM uses the FARBE_ANZ colour pair.
        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H

        ' Anzeige und Enabled der Menues und Elemente
        Call L_ANZ()

        ' Focus goes to the grid, and the BIE cell of the first row is activated and put into edit
        ' mode, so the user can type into it at once.
        SPEIN.Focus()
        SPEIN.Rows(0).Cells("BIE").Activated = True
        SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)


    End Sub

    ''' <summary>
    ''' Fonts are set only on the form's direct child controls; nested controls that have no font of
    ''' their own inherit it through the WinForms ambient font. If SCHRIST is "Bold", or tsm_SCHRIST
    ''' is checked, everything turns bold at 8 points. If SCHRIST is "Regular" and the menu item is
    ''' unchecked, the font is regular. Any other value of SCHRIST, with the item unchecked, leaves
    ''' fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()     'Schriftart

        Dim KTRL As Control

        If SCHRIST = "Bold" Then
            For Each KTRL In Me.Controls
                KTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
            Next
        Else
            ' The menu item is checked only when SCHRIST is not "Bold", so a checked item makes
            ' fonts bold even when the setting says "Regular".
            If tsm_SCHRIST.Checked = True Then
                For Each KTRL In Me.Controls
                    KTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                Next
            Else
                If SCHRIST = "Regular" Then
                    For Each KTRL In Me.Controls
                        KTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular)
                    Next
                End If
            End If
        End If

    End Sub

End Class
