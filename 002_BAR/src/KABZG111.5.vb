' Sets up the ZFANZ grid each time it raises InitializeLayout. The handler first applies grid-wide
' colours, borders, selection and font settings, then configures every column of the first band by
' its key, hiding all columns it does not know, and fixes the visible order of the fourteen it
' keeps. If any step inside the main Try block throws, the error goes to GL.Fehlermeldung and the
' handler returns, so the active-row colours, the Azure active cell, the layout load and the
' translation at the end are all skipped. The layout load and the translation run last, after
' every default above is in place.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Partial Class KABZG111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub ZFANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ZFANZ.InitializeLayout

        ' ZEBRA_EIN picks between two colour schemes: when True the colours come from
        ' iBSuGrid_InitFarben with the POANZ_FARBE values; otherwise only borders and vertical
        ' alignment are set here. The per-column TLANZ_FARBE colours further down are likewise
        ' applied only when ZEBRA_EIN is False, so the two schemes do not mix.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(ZFANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ZFANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.SolidAutoErase
            ZFANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.SolidAutoErase
            ZFANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' Only the first band is configured here. Nested bands keep their defaults, apart from
            ' the active-row colours applied to all bands further down.
            With e.Layout.Bands(0)
                ' A single level with one group "T1" keeps all columns in one header row. Every
                ' visible column is also given Level 0 and is put into this group in the loop
                ' below.
                .LevelCount = 1

                .GroupHeadersVisible = False
                .Groups.Add("T1")
                ' The GroupByBox is hidden through its SpecialBoxBase base type, so users cannot
                ' drag columns into a group-by area.
                CType(e.Layout.GroupByBox, Infragistics.Win.UltraWinGrid.SpecialBoxBase).Hidden = True


                With e.Layout
                    ' With ResizeAllColumns the widths given per column act as proportions of the
                    ' grid width rather than fixed sizes. For example, the visible widths add up
                    ' to 15 + 80 + 12 × 20 = 335, so KBEZ gets about 80/335, roughly a quarter of
                    ' the width.
                    .AutoFitStyle = AutoFitStyle.ResizeAllColumns
                    ' Empty rows fill the space below the last data row, so the grid area looks
                    ' complete even with few records.
                    .EmptyRowSettings.ShowEmptyRows = True

                    With .Override
                        ' Click-to-edit only takes effect on columns whose CellActivation is
                        ' AllowEdit; the Disabled and ActivateOnly columns below cannot be edited.
                        .CellClickAction = CellClickAction.EditAndSelectText
                        .RowSelectors = Infragistics.Win.DefaultableBoolean.False
                        .RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                        .RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                        .RowSelectorStyle = HeaderStyle.Standard
                        .RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                        .RowSelectorAppearance.BackColor = Color.Silver
                        ' Only one row can be selected at a time.
                        .MaxSelectedRows = 1
                        .ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

                        ' ActiveCellBorderThickness on the right is a member of the form, not of
                        ' the Override object, because it has no leading dot. The same value is
                        ' used for the selection overlay border, so the active cell and the
                        ' overlay share one thickness.
                        .ActiveCellBorderThickness = ActiveCellBorderThickness
                        .ActiveCellAppearance.BorderColor = Color.DarkBlue
                        .ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                        .ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                        ' These overlay and hot-track settings go straight to ZFANZ.DisplayLayout,
                        ' even though they sit inside the With .Override block.
                        ZFANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                        ZFANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                        ZFANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                        ZFANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                        ZFANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                    End With

                End With

                ' The row height comes from zfanz_zh, so it can be changed outside this handler.
                ZFANZ.DisplayLayout.Override.DefaultRowHeight = zfanz_zh

                ' The first checked menu item wins, tested from tsm_09 up to tsm_12; if none is
                ' checked, the size falls back to 8 points. For example, with both tsm_10 and
                ' tsm_12 checked, the cells use 10 points.
                If tsm_09.Checked Then
                    ZFANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                ElseIf tsm_10.Checked Then
                    ZFANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                ElseIf tsm_11.Checked Then
                    ZFANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                ElseIf tsm_12.Checked Then
                    ZFANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                Else
                    ZFANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                End If


                ' Every column starts as Disabled, so a column only becomes activatable or
                ' editable through its own case below. Columns that reach Case Else stay disabled
                ' and hidden.
                For Each column As UltraGridColumn In .Columns
                    column.CellActivation = Activation.Disabled

                    column.Group = .Groups("T1")


                    ' The key is lowered before matching, so the cases match keys such as "NUMMER"
                    ' or "Nummer" alike.
                    Select Case column.Key.ToLower
                        ' NUMMER, KBEZ and KA_SUM use ActivateOnly: their cells can be focused and
                        ' selected but not edited. With TabStop False, the Tab key skips them.
                        Case "nummer"
                            column.Header.Caption = "KA"
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 15
                            column.CellActivation = Activation.ActivateOnly
                            column.CellAppearance.TextHAlign = HAlign.Left

                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                            column.TabStop = False

                        Case "kbez"
                            column.Header.Caption = "Bezeichnung"
                            column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 80
                            column.CellActivation = Activation.ActivateOnly
                            column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                            column.TabStop = False

                        ' KFA, MLA, ZFA, BGA, AGA and WUA are editable and keep the default
                        ' TabStop. They are the only columns the Tab key moves through.
                        Case "kfa"
                            column.Header.Caption = "K-Fakt."
                            column.Header.ToolTipText = "Korrekturfaktor für diese Kostenart"
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 20
                            column.CellActivation = Activation.AllowEdit
                            column.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                        Case "mla"
                            column.Header.Caption = "ML €"
                            column.Header.ToolTipText = "Kalkulatorischer Nettomittellohn für diese Kostenart"
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 20
                            column.CellActivation = Activation.AllowEdit
                            column.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                        Case "zfa"
                            column.Header.Caption = "Z-Fakt."
                            column.Header.ToolTipText = "Zuschlagsfaktor für diese Kostenart"
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 20
                            column.CellActivation = Activation.AllowEdit
                            column.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                        Case "bga"
                            column.Header.Caption = "BGK"
                            column.Header.ToolTipText = "Faktor BGK für diese Kostenart"
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 20
                            column.CellActivation = Activation.AllowEdit
                            column.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                        Case "aga"
                            column.Header.Caption = "AGK"
                            column.Header.ToolTipText = "Faktor AGK für diese Kostenart"
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 20
                            column.CellActivation = Activation.AllowEdit
                            column.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                        Case "wua"
                            column.Header.Caption = "W+G"
                            column.Header.ToolTipText = "Faktor W+G für diese Kostenart"
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 20
                            column.CellActivation = Activation.AllowEdit
                            column.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                        ' BFA and MLB are coloured with FARBE_WIF_V and FARBE_WIF_H whatever
                        ' ZEBRA_EIN says, and are bold in both header and cells, which sets them
                        ' apart from the other columns. They are editable by mouse but left out of
                        ' the tab order.
                        Case "bfa"
                            column.Header.Caption = "Gesamt"
                            column.Header.ToolTipText = "Bruttogesa,tfaktor für diese Kostenart"
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            column.Width = 20
                            column.CellActivation = Activation.AllowEdit
                            column.CellAppearance.TextHAlign = HAlign.Right
                            column.CellAppearance.ForeColor = FARBE_WIF_V
                            column.CellAppearance.BackColor = FARBE_WIF_H
                            column.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                            column.TabStop = False

                        Case "mlb"
                            column.Header.Caption = "ML €"
                            column.Header.ToolTipText = "Kalkulatorischer Bruttomittellohn für diese Kostenart"
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            column.Width = 20
                            column.CellActivation = Activation.AllowEdit
                            column.CellAppearance.TextHAlign = HAlign.Right
                            column.CellAppearance.ForeColor = FARBE_WIF_V
                            column.CellAppearance.BackColor = FARBE_WIF_H
                            column.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                            column.TabStop = False

                        ' BGP, AGP and WUP are editable and bold, but TabStop False keeps them out
                        ' of keyboard navigation between the factor columns.
                        Case "bgp"
                            column.Header.Caption = "% BGK"
                            column.Header.ToolTipText = "BGK in % wie im EFB 1a Blatt"
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 20
                            column.CellActivation = Activation.AllowEdit
                            column.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                            column.TabStop = False
                        Case "agp"
                            column.Header.Caption = "% AGK"
                            column.Header.ToolTipText = "AGK in % wie im EFB 1a Blatt"
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 20
                            column.CellActivation = Activation.AllowEdit
                            column.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                            column.TabStop = False
                        Case "wup"
                            column.Header.Caption = "% W+G"
                            column.Header.ToolTipText = "W+G in % wie im EFB 1a Blatt"
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 20
                            column.CellActivation = Activation.AllowEdit
                            column.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                            column.TabStop = False

                        Case "ka_sum"
                            column.Header.Caption = "HKA"
                            column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.Width = 20
                            column.CellActivation = Activation.ActivateOnly
                            column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                            column.TabStop = False
                        ' Any column whose key is not listed is hidden and excluded from the
                        ' column chooser, so users cannot bring it back through that dialog
                        ' either.
                        Case Else
                            column.Hidden = True
                            column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                    End Select

                Next
            End With

            ' The visible order is set explicitly from 0 to 13, so it does not depend on the
            ' column order of the data source. Columns.Item throws if any of these fourteen keys
            ' is missing, which sends control to the Catch block and ends the handler early.
            Dim i As Integer = 0

            With e.Layout.Bands(0)
                .Columns.Item("NUMMER").Header.VisiblePosition = i
                i = i + 1
                .Columns.Item("KBEZ").Header.VisiblePosition = i
                i = i + 1
                .Columns.Item("KFA").Header.VisiblePosition = i
                i = i + 1
                .Columns.Item("MLA").Header.VisiblePosition = i
                i = i + 1
                .Columns.Item("ZFA").Header.VisiblePosition = i
                i = i + 1
                .Columns.Item("BGA").Header.VisiblePosition = i
                i = i + 1
                .Columns.Item("AGA").Header.VisiblePosition = i
                i = i + 1
                .Columns.Item("WUA").Header.VisiblePosition = i
                i = i + 1
                .Columns.Item("BFA").Header.VisiblePosition = i
                i = i + 1
                .Columns.Item("MLB").Header.VisiblePosition = i
                i = i + 1
                .Columns.Item("BGP").Header.VisiblePosition = i
                i = i + 1
                .Columns.Item("AGP").Header.VisiblePosition = i
                i = i + 1
                .Columns.Item("WUP").Header.VisiblePosition = i
                i = i + 1
                .Columns.Item("KA_SUM").Header.VisiblePosition = i
                i = i + 1
            End With

        Catch ex As Exception
            ' Any failure while configuring the band is passed to GL.Fehlermeldung together with a
            ' fresh StackTrace, and the handler then returns without running the steps below.
            Dim f As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' With ZEBRA_EIN on, the active row gets the AKT_ZEILE colours in every band of the grid,
        ' not only the first. A failure here also reports the error and returns before the steps
        ' below.
        If ZEBRA_EIN Then

            Try
                Dim band As UltraGridBand

                For Each band In ZFANZ.DisplayLayout.Bands

                    With band.Override

                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H


                    End With

                Next

            Catch ex As Exception
                Dim f As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

        End If


        ' The Azure active-cell background is set after the colour-scheme setup, so it applies
        ' under both the ZEBRA_EIN and the plain scheme.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure

        ' iBSLayoutLaden runs only when iBSLayoutVerwalten is True, and only after all the
        ' defaults above. Whatever it applies is therefore laid on top of these settings.
        If ZFANZ.iBSLayoutVerwalten = True Then
            ZFANZ.iBSLayoutLaden()
        End If

        ' Translation runs last, so it receives the grid with all captions and tooltips already
        ' set by this handler.
        GL.iBSTranslate.iBSTranslateGrid(ZFANZ)

    End Sub

End Class
