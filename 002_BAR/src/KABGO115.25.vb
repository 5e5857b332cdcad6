' Lays out the PREIN grid when it binds and handles the form's menu, size and F1 events. The
' InitializeLayout handler styles each known column by its lower-cased key, hides all others and
' fixes the column order. It adds a sum footer over GP_ and colours the last row of each STU run,
' then applies translation and any saved layout. ZEBRA_EIN picks between the iBSuGrid_InitFarben
' colour scheme and solid borders with per-column colours. The message handlers share one pattern:
' reset ASKText, fill every T and B key, set DollarStatus to 0 and call ASK, while F1_Click reads
' DollarStatus after L_HOLE_PG to decide whether to continue.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports GL
Partial Public Class KABGO115
    Inherits iBSForm

    '-----------------------------------------------------------------------------

    Private Sub PREIN_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PREIN.InitializeLayout
        ' With ZEBRA_EIN on, colours come from iBSuGrid_InitFarben and the per-column colour lines
        ' below are skipped; with it off, only solid cell and row borders and vertically centred
        ' text are set here, and each column gets TLANZ_FARBE_V/H in the loop.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(PREIN, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            PREIN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            PREIN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            PREIN.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        '### Einstellungen für GRID ###
        Dim Band As UltraGridBand
        ' Holds the GP_ sum footer, either newly added or the one already on the band when the
        ' layout is initialised again.
        Dim SUM_STU1 As Infragistics.Win.UltraWinGrid.SummarySettings

        Try
            Band = e.Layout.Bands(0)
            ' One level and a single group T1 (header hidden) keep every visible column on one row
            ' under one invisible group header; each column is also set to Level 0 in the loop
            ' below.
            Band.LevelCount = 1
            Band.Groups.Clear()
            Band.GroupHeadersVisible = False

            Band.Groups.Add("T1")

            Band.Override.HeaderClickAction = HeaderClickAction.Select

            '#### Grid Layout Einstellungen ####
            e.Layout.GroupByBox.Hidden = True                                         'GroupBox ausblenden
            ' With ResizeAllColumns the widths set per column act as starting proportions, because
            ' the grid stretches or shrinks all columns to its own width.
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns                   'Gittergröße immer anpassen.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True                            'Leere Zeile immer anzeigen
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False 'Zeilenmarkierung ausblenden
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ExtendFirstColumn
            e.Layout.Override.RowSelectorStyle = HeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Drawing.Color.Silver
            ' Together with Extended row selection further down, this lets the user select up to
            ' 9999 rows at once.
            e.Layout.Override.MaxSelectedRows = 9999
            e.Layout.Override.ShowInkButton = ShowInkButton.Always
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Drawing.Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Drawing.Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Drawing.Color.Blue
            PREIN.DisplayLayout.SelectionOverlayBorderColor = Drawing.Color.DarkBlue
            PREIN.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            PREIN.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            PREIN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Drawing.Color.DarkBlue
            PREIN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Drawing.Color.LightBlue
            e.Layout.Override.SelectTypeRow = SelectType.Extended
            e.Layout.Override.CellClickAction = CellClickAction.CellSelect

            '#### Layout ####
            Dim dummyCol As UltraGridColumn
            For Each dummyCol In Band.Columns
                ' Every column starts Disabled; only the cases below that override CellActivation
                ' differ: LVM ActivateOnly, EP1, PRO and KOM AllowEdit.
                dummyCol.CellActivation = Activation.Disabled
                dummyCol.Group = Band.Groups("T1")

                ' Keys are compared in lower case, so a column keyed "DOZ" or "doz" takes the same
                ' branch; any key not listed falls to Case Else and is hidden.
                Select Case dummyCol.Key.ToLower

                    Case "doz"
                        dummyCol.Header.Caption = "OZ"
                        dummyCol.Width = 70
                        dummyCol.Header.Appearance.TextHAlign = HAlign.Center
                        dummyCol.Header.Appearance.BackColor = HeaderFarbe
                        dummyCol.CellAppearance.TextHAlign = HAlign.Left
                        dummyCol.CellActivation = Activation.Disabled
                        If ZEBRA_EIN = False Then
                            dummyCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                            dummyCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        dummyCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        dummyCol.TabStop = False
                        dummyCol.Level = 0

                    Case "lvm"
                        dummyCol.Header.Caption = "LV Menge"
                        dummyCol.Width = 60
                        dummyCol.Header.Appearance.TextHAlign = HAlign.Center
                        dummyCol.Header.Appearance.BackColor = HeaderFarbe
                        dummyCol.CellAppearance.TextHAlign = HAlign.Right
                        ' ActivateOnly lets the LVM cell get focus and be selected or copied
                        ' without allowing its value to change.
                        dummyCol.CellActivation = Activation.ActivateOnly
                        If ZEBRA_EIN = False Then
                            dummyCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                            dummyCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        dummyCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        dummyCol.TabStop = False
                        dummyCol.Level = 0

                    Case "dim"
                        dummyCol.Header.Caption = "ME"
                        dummyCol.Width = 50
                        dummyCol.Header.Appearance.TextHAlign = HAlign.Center
                        dummyCol.Header.Appearance.BackColor = HeaderFarbe
                        dummyCol.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            dummyCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                            dummyCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        dummyCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        dummyCol.TabStop = False
                        dummyCol.Level = 0

                    Case "tex"
                        dummyCol.Header.Caption = "Kurztext"
                        dummyCol.Width = 190
                        dummyCol.Header.Appearance.TextHAlign = HAlign.Left
                        dummyCol.Header.Appearance.BackColor = HeaderFarbe
                        dummyCol.CellAppearance.TextHAlign = HAlign.Left
                        ' Kurztext wraps only when ozanz_zh is above 30: 31 gives multi-line
                        ' cells, 30 or less keeps them single-line.
                        If ozanz_zh > 30 Then
                            dummyCol.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
                        Else
                            dummyCol.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End If
                        If ZEBRA_EIN = False Then
                            dummyCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                            dummyCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        dummyCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        dummyCol.TabStop = False
                        dummyCol.Level = 0

                    Case "ep1"
                        dummyCol.Header.Caption = "EP €"
                        dummyCol.Width = 60
                        dummyCol.Header.ToolTipText = "Grund EP"
                        dummyCol.Header.Appearance.TextHAlign = HAlign.Center
                        dummyCol.Header.Appearance.BackColor = HeaderFarbe
                        dummyCol.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            dummyCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                            dummyCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        ' EP1 is one of the three editable columns, together with PRO and KOM;
                        ' EP2, GP_ and SSU stay Disabled.
                        dummyCol.CellActivation = Activation.AllowEdit
                        dummyCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        dummyCol.TabStop = False
                        dummyCol.Level = 0

                    Case "pro"
                        dummyCol.Header.Caption = "NL %"
                        dummyCol.Width = 40
                        dummyCol.Header.ToolTipText = "Nachlaß in %"
                        dummyCol.Header.Appearance.TextHAlign = HAlign.Center
                        dummyCol.Header.Appearance.BackColor = HeaderFarbe
                        dummyCol.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            dummyCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                            dummyCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        dummyCol.CellActivation = Activation.AllowEdit
                        dummyCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        dummyCol.TabStop = False
                        dummyCol.Level = 0

                    Case "ep2"
                        dummyCol.Header.Caption = "EP €"
                        dummyCol.Width = 60
                        dummyCol.Header.ToolTipText = "Grund EP"
                        dummyCol.Header.Appearance.TextHAlign = HAlign.Center
                        dummyCol.Header.Appearance.BackColor = HeaderFarbe
                        dummyCol.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            dummyCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                            dummyCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        dummyCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        dummyCol.TabStop = False
                        dummyCol.Level = 0

                    Case "gp_"
                        dummyCol.Header.Caption = "GP €"
                        dummyCol.Width = 80
                        dummyCol.Header.ToolTipText = ""
                        dummyCol.Header.Appearance.TextHAlign = HAlign.Center
                        dummyCol.Header.Appearance.BackColor = HeaderFarbe
                        dummyCol.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            dummyCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                            dummyCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        dummyCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        dummyCol.TabStop = False
                        dummyCol.Level = 0

                    Case "ssu"
                        dummyCol.Header.Caption = "ΣStufe €"
                        dummyCol.Width = 60
                        dummyCol.Header.ToolTipText = "Summierung über die Stufen"
                        dummyCol.Header.Appearance.TextHAlign = HAlign.Center
                        dummyCol.Header.Appearance.BackColor = HeaderFarbe
                        dummyCol.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            dummyCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                            dummyCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        dummyCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        dummyCol.TabStop = False
                        dummyCol.Level = 0

                    Case "poa"
                        dummyCol.Header.Caption = "PA"
                        dummyCol.Width = 40
                        dummyCol.Header.ToolTipText = ""
                        dummyCol.Header.Appearance.TextHAlign = HAlign.Center
                        dummyCol.Header.Appearance.BackColor = HeaderFarbe
                        dummyCol.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            dummyCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                            dummyCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        dummyCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        dummyCol.TabStop = False
                        dummyCol.Level = 0

                    Case "kom"
                        dummyCol.Header.Caption = "Kommentar"
                        dummyCol.Width = 80
                        dummyCol.Header.ToolTipText = ""
                        dummyCol.Header.Appearance.TextHAlign = HAlign.Center
                        dummyCol.Header.Appearance.BackColor = HeaderFarbe
                        dummyCol.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            dummyCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                            dummyCol.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        dummyCol.CellActivation = Activation.AllowEdit
                        dummyCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        dummyCol.TabStop = False
                        dummyCol.Level = 0

                    Case Else
                        ' Excluding the column from the column chooser as well as hiding it means
                        ' the user cannot show it again from the grid UI.
                        dummyCol.Hidden = True
                        dummyCol.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select

            Next

            ' Positions are handed out in the listed order, DOZ at 0 up to KOM at 10; if one of
            ' these columns is absent from the band, the lookup throws and the Catch below ends
            ' the handler before the footer, translation and layout loading run.
            Dim I As Integer = 0

            e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = I : I = I + 1
            e.Layout.Bands(0).Columns("LVM").Header.VisiblePosition = I : I = I + 1
            e.Layout.Bands(0).Columns("DIM").Header.VisiblePosition = I : I = I + 1
            e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = I : I = I + 1
            e.Layout.Bands(0).Columns("EP1").Header.VisiblePosition = I : I = I + 1
            e.Layout.Bands(0).Columns("PRO").Header.VisiblePosition = I : I = I + 1
            e.Layout.Bands(0).Columns("EP2").Header.VisiblePosition = I : I = I + 1
            e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = I : I = I + 1
            e.Layout.Bands(0).Columns("SSU").Header.VisiblePosition = I : I = I + 1
            e.Layout.Bands(0).Columns("POA").Header.VisiblePosition = I : I = I + 1
            e.Layout.Bands(0).Columns("KOM").Header.VisiblePosition = I : I = I + 1

            '#### Ende Layout ####

            '#### Summierungen #### 
            e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
            ' The footer shows only the values, with no caption line and no gap after it, in bold
            ' with the FARBE_WIF colours.
            e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.SummaryFooterSpacingAfter = 0
            e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
            e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H
            e.Layout.Override.SummaryFooterAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

            SUM_STU1 = Nothing

            ' The check keeps repeated InitializeLayout calls from stacking a second sum; if a
            ' summary already exists, the first one is taken as it stands and not restyled.
            If Band.Summaries.Count = 0 Then
                ' Band0 in der Summenspalte Sum() 
                SUM_STU1 = Band.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("GP_"))
                ' The format groups thousands and always prints two decimals, so 1234567.5 shows
                ' as 1,234,567.50 under a culture whose group separator is a comma, and 0 shows as
                ' 0.00.
                SUM_STU1.DisplayFormat = "{0:###,###,##0.00}"
                SUM_STU1.Appearance.TextHAlign = HAlign.Right
                SUM_STU1.Appearance.TextVAlign = VAlign.Middle
                SUM_STU1.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                SUM_STU1.Tag = ""
                SUM_STU1.Appearance.BackColor = FARBE_WIF_H
                SUM_STU1.Appearance.BorderColor = FARBE_WIF_V
                ' UseSummaryPositionColumn places the total under the GP_ column itself rather
                ' than at the left or right edge of the footer.
                SUM_STU1.SummaryPosition = Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn
            Else
                SUM_STU1 = Band.Summaries(0)
            End If

        Catch ex As Exception
            ' Any failure in the column or footer setup is passed with the current stack trace to
            ' GL.Fehlermeldung, and the handler returns, so the active-row colours, translation,
            ' STU colouring, layout loading and Show are all skipped.
            Dim myST As New StackTrace()
            Dim dummy As New GL.Fehlermeldung(myST, ex)
            Exit Sub
        End Try

        '#### Id. Register 2 ####
        If ZEBRA_EIN = True Then
            Try
                Dim dummyBand As UltraGridBand
                Dim dummyOver As UltraGridOverride
                ' Only in ZEBRA mode does every band get the AKT_ZEILE colours for its active row;
                ' a failure here also ends the handler early.
                For Each dummyBand In PREIN.DisplayLayout.Bands
                    dummyOver = dummyBand.Override
                    dummyOver.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    dummyOver.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    dummyOver = Nothing
                Next dummyBand
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim he As New GL.Fehlermeldung(st, ex)
                Exit Sub
            End Try
        End If

        '#### Multilanguage ####
        GL.iBSTranslate.iBSTranslateGrid(PREIN)

        '#### Id. zur Grenze im Datenfeld "STU" ####
        Dim gsv As Color = Drawing.Color.CadetBlue
        ' An empty grid skips the STU colouring entirely, which also keeps Rows(Count - 1) from
        ' being read on no rows.
        If PREIN.Rows.Count > 0 Then
            ' dzu1 holds the STU value of the run being scanned, compared as the strings iBSStr
            ' returns.
            Dim dzu1 As String = iBSStr(PREIN.Rows(0).Cells("STU").Value)
            For i As Integer = 0 To PREIN.Rows.Count - 1
                ' Because dzu1 starts as row 0's value, the first pass never matches, so Rows(i -
                ' 1) is never asked for index -1.
                If iBSStr(PREIN.Rows(i).Cells("STU").Value) <> dzu1 Then
                    ' On a change at row i, row i - 1 is the last row of the previous run; for STU
                    ' values A, A, B the change is found at row 2 and row 1 is coloured.
                    PREIN.Rows(i - 1).Cells("DOZ").Appearance.BackColor = gsv
                    PREIN.Rows(i - 1).Cells("SSU").Appearance.BackColor = gsv
                    dzu1 = iBSStr(PREIN.Rows(i).Cells("STU").Value)
                End If
            Next
            ' The last row always ends a run and never meets a following change, so it is coloured
            ' here; in the A, A, B example this marks row 2, and a single-row grid gets only this
            ' marking.
            PREIN.Rows(PREIN.Rows.Count - 1).Cells("DOZ").Appearance.BackColor = gsv
            PREIN.Rows(PREIN.Rows.Count - 1).Cells("SSU").Appearance.BackColor = gsv
        End If

        '#### Ende Grid Einstellungen ####

        'nicht nur beim Bearbeiten, sondern auch beim Neustart der Maske
        If PREIN.iBSLayoutVerwalten Then
            ' The saved layout is loaded after all settings above, so stored column widths,
            ' positions and the like take precedence over the defaults set in this handler.
            PREIN.iBSLayoutLaden()
        End If
        PREIN.Show()
    End Sub
    '-----------------------------------------------------------------------------

    Private Sub tsm_TON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TON.Click
        ' With sound switched off, the user is first told so in an ASK dialog showing only the T0
        ' text and an OK button, with BI set to "W".
        If SoundOnOff = False Then

            ' ASKText is emptied before filling so no keys from an earlier dialog carry over;
            ' every T and B key is then written, blanks included.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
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
            ' DollarStatus is reset before ASK so its value afterwards reflects only this dialog.
            DollarStatus = 0
            Call ASK()

        End If
        ' The sound call runs whether or not the message was shown, with TonProgrammEnde and 1000
        ' as arguments.
        KASOUT.SOUND(TonProgrammEnde, 1000)

        ' Reopening the options drop-down keeps the menu open after the click, so further options
        ' can be changed straight away.
        tsm_OPTIONEN.ShowDropDown()

    End Sub
    '-----------------------------------------------------------------------------

    Private Sub ME_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        ' Only a modally shown form is kept from minimising; a modeless instance may be minimised
        ' freely.
        If Me.Modal = False Then Exit Sub

        ' A minimise attempt is answered with an ASK notice, BI set to "I", and the window is then
        ' put back to Normal.
        If Me.WindowState = FormWindowState.Minimized Then

            ASKText = ""

            PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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
            Call ASK()
            ' If this assignment raises SizeChanged again, the state is Normal by then, so the
            ' handler does not show the message a second time.
            Me.WindowState = FormWindowState.Normal

        End If
    End Sub

    Private Sub tsm_STUFEN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_STUFEN.Click
        ' The Stufen menu entry only calls L_HOLE_OZ; any reload or refresh is done there.
        L_HOLE_OZ()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is True, changing Checked from code does not call L_SCHRIST or open
        ' the menu.
        If StartMerker Then Exit Sub
        L_SCHRIST()

        ' As with the sound entry, the options drop-down is shown again so the menu stays open
        ' after toggling.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub cms_MARK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cms_MARK.Click

        Dim dumyrow As UltraGridRow

        ' This works on the OZANZ grid, not PREIN, and sets MARK on every row, so rows marked
        ' earlier lose their mark unless one of their five cells is selected now.
        For Each dumyrow In OZANZ.Rows
            With dumyrow
                ' A row counts as chosen when any one of DROZ, LVME, DIMA, KURZ or GEWA is
                ' selected; Or evaluates all five, which has no side effects here.
                If .Cells("DROZ").Selected Or .Cells("LVME").Selected Or .Cells("DIMA").Selected Or .Cells("KURZ").Selected Or .Cells("GEWA").Selected Then
                    ' After marking, the five cells are deselected, so the cell selection is
                    ' turned into MARK values and cleared in one step.
                    .Cells("MARK").Value = True
                    .Cells("DROZ").Selected = False
                    .Cells("LVME").Selected = False
                    .Cells("DIMA").Selected = False
                    .Cells("KURZ").Selected = False
                    .Cells("GEWA").Selected = False
                Else
                    ' Rows with none of the five cells selected are explicitly unmarked, not left
                    ' as they were.
                    .Cells("MARK").Value = False
                End If
            End With
        Next dumyrow

    End Sub

    Private Sub F1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F1.Click

        ' L_HOLE_PG gets an empty string, and the DollarStatus it leaves behind decides the next
        ' step.
        L_HOLE_PG("")
        ' L_HOLE_GO runs only when DollarStatus is 0 after L_HOLE_PG; any other value stops the F1
        ' action at this point.
        If DollarStatus = 0 Then L_HOLE_GO()

    End Sub
End Class
