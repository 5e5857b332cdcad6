' Part of a form whose grid EPANZ lists lines with article, cost centre, supplier, delivery note,
' date, quantity, unit and price columns. Three check boxes, CB_SOA, CB_SOK and CB_SOL, behave as
' an exclusive choice, and EPANZ_InitializeLayout reads that state to set the column order and to
' hide the Kostenstelle columns. The layout handler sets grid-wide appearance, configures each
' known column and hides the rest. It then applies the active-row colours, loads a saved user
' layout and translates the grid, in that order. The menu handlers keep the tsm_08 to tsm_11 items
' mutually exclusive and reopen the options dropdown, or paint every cell black on white.
Imports CYLARIA.ENTW
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports CYLARIA.ENTW.iBS
Imports GL
Partial Friend Class KABKO500
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Kontaktpersonen"
    ''' <summary>
    ''' Together with the two handlers below, this makes the three boxes act like radio buttons.
    ''' Click sees the state after the toggle, so False means the user just cleared the box; it is
    ''' set back on and nothing else changes, so one box always stays checked. Otherwise the other
    ''' two are cleared.
    ''' </summary>
    Private Sub CB_SOA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_SOA.Click
        If CB_SOA.Checked = False Then
            CB_SOA.Checked = True
            Exit Sub
        Else
            CB_SOK.Checked = False
            CB_SOL.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Same exclusive pattern as CB_SOA_Click: CB_SOK cannot be cleared by clicking it, and
    ''' checking it clears CB_SOA and CB_SOL. Its state later moves the Kostenstelle columns to the
    ''' front of the grid.
    ''' </summary>
    Private Sub CB_SOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_SOK.Click
        If CB_SOK.Checked = False Then
            CB_SOK.Checked = True
            Exit Sub
        Else
            CB_SOA.Checked = False
            CB_SOL.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Same exclusive pattern for CB_SOL. The grid handler gives it no column order of its own, so
    ''' with CB_SOL checked the columns keep the order they arrive in.
    ''' </summary>
    Private Sub CB_SOL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_SOL.Click
        If CB_SOL.Checked = False Then
            CB_SOL.Checked = True
            Exit Sub
        Else
            CB_SOA.Checked = False
            CB_SOK.Checked = False
        End If
    End Sub
#End Region

#Region "Grid"
    ''' <summary>
    ''' Runs when the grid builds its layout, so the column order and visibility follow the
    ''' check-box and KS_VON/KS_BIS state at that moment. Changing a check box alone does not
    ''' rearrange columns that are already laid out.
    ''' </summary>
    Private Sub EPANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles EPANZ.InitializeLayout

        ' ZEBRA_EIN picks the colour scheme for the whole method. When it is on,
        ' iBSuGrid_InitFarben supplies the colours and the per-column OZANZ colours further down
        ' are skipped. When it is off, solid borders are used and each known column gets
        ' OZANZ_FARBE_V and OZANZ_FARBE_H.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(EPANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            EPANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            EPANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            EPANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        'Es werden für das e.Layout.Bands(0) die nötigen Werte eingestellt, die Spalten angepasst und es wird dynamisch eine Gruppierung erzeugt
        Try
            ' Clearing the groups before adding "T1" keeps a repeated layout run from stacking
            ' duplicate groups. Every column is put into this single group below, and its header
            ' stays hidden.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With

            With e.Layout
                .GroupByBox.Hidden = True        'GruppierungsfeldBox verstecken
                .AutoFitStyle = AutoFitStyle.ResizeAllColumns   'Beim Autofit werden alle Spalten angepasst
                ' Empty rows fill the space below the last data row, so a short or empty result
                ' still shows a full grid area.
                .EmptyRowSettings.ShowEmptyRows = True
            End With

            EPANZ.AllowDrop = True

            With e.Layout.Override
                .RowSelectors = DefaultableBoolean.True             'Zeilen Selektoren sichtbar machen

                .RowSelectorNumberStyle = RowSelectorNumberStyle.None    '-> keine Nummerierung der RowSelectors
                .RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                .RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                .RowSelectorAppearance.BackColor = Color.Silver

                ' Caps a multi-row selection at 100 rows.
                .MaxSelectedRows = 100
                .ShowInkButton = ShowInkButton.Always

                ' The same ActiveCellBorderThickness value is also used for the selection overlay
                ' border below, so the active cell and the selection frame are drawn equally
                ' thick.
                .ActiveCellBorderThickness = ActiveCellBorderThickness


                .ActiveCellAppearance.BorderColor = Color.DarkBlue
                .ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                .ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                EPANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                EPANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                EPANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                .AllowMultiCellOperations = AllowMultiCellOperation.All


                'Wenn die Maus über einer Zelle ist, hat die Zelle eine andere Farbe
                EPANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                EPANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


            End With

            'Zeilenhöhe verändern:
            EPANZ.DisplayLayout.Override.DefaultRowHeight = 25
            'Ende ZeilenHöhe verändern

            For Each col As UltraGridColumn In e.Layout.Bands(0).Columns
                col.CellActivation = Activation.Disabled        'Alle Spalten sind zunächst deaktiviert
                col.Group = e.Layout.Bands(0).Groups("T1")      'Alle Spalten erhalten zunächst den String "Tx", sodass sie als "Nicht gruppiert" erkennbar sind.
                ' Keys are lower-cased before matching, so "ANR", "Anr" and "anr" all land in the
                ' same case.
                Select Case col.Key.ToLower
                    Case "anr"
                        With col.Header
                            .Caption = "Artikel"
                            .ToolTipText = "Artikel- oder Positionsnummer"
                        End With
                        col.Width = 80
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left
                        ' ActivateOnly lets the cell take focus without being edited. In contrast,
                        ' the text columns ATX, KTX, LIE and LNR below use AllowEdit.
                        col.CellActivation = Activation.ActivateOnly
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    Case "atx"
                        With col.Header
                            .Caption = "Bezeichnung"
                            .ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                        End With
                        col.Width = 200
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellMultiLine = DefaultableBoolean.True
                        col.VertScrollBar = True
                        col.CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Default
                        ' AllowEdit, together with multi-line text and a vertical scroll bar,
                        ' makes long text readable inside a fixed 200-pixel column.
                        col.CellActivation = Activation.AllowEdit
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.Default
                        col.Level = 0
                    Case "knr"
                        With col.Header
                            .Caption = "Kostenstelle"
                            .ToolTipText = ""
                        End With
                        col.Width = 80
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                        ' With CB_SOK or CB_SOL checked, the Kostenstelle number is hidden when
                        ' KS_VON equals KS_BIS. For example, with both set to the same value,
                        ' every row would show that one number, so the column adds nothing.
                        If CB_SOK.Checked = True Or CB_SOL.Checked = True Then
                            If KS_VON.Value = KS_BIS.Value Then
                                col.Hidden = True
                            End If
                        End If
                    Case "ktx"
                        With col.Header
                            .Caption = "Bezeichnung"
                            .ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                        End With
                        col.Width = 200
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellMultiLine = DefaultableBoolean.True
                        col.VertScrollBar = True
                        col.CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Default
                        col.CellActivation = Activation.AllowEdit
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.Default
                        col.Level = 0
                        ' Same rule as for KNR, so the cost-centre number and its text are always
                        ' hidden or shown together.
                        If CB_SOK.Checked = True Or CB_SOL.Checked = True Then
                            If KS_VON.Value = KS_BIS.Value Then
                                col.Hidden = True
                            End If
                        End If
                    Case "lie"
                        With col.Header
                            .Caption = "Lieferant"
                            .ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                        End With
                        col.Width = 200
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellMultiLine = DefaultableBoolean.True
                        col.VertScrollBar = True
                        col.CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Default
                        col.CellActivation = Activation.AllowEdit
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.Default
                        col.Level = 0
                    Case "lnr"
                        With col.Header
                            .Caption = "Lieferschein"
                            .ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                        End With
                        col.Width = 80
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellMultiLine = DefaultableBoolean.True
                        col.VertScrollBar = True
                        col.CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Default
                        col.CellActivation = Activation.AllowEdit
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.Default
                        col.Level = 0
                    Case "dat"
                        With col.Header
                            .Caption = "Datum"
                            .ToolTipText = ""
                        End With
                        col.Width = 100
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Center
                        col.CellActivation = Activation.ActivateOnly
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    Case "men"
                        With col.Header
                            .Caption = "Menge"
                        End With
                        col.Width = 80
                        col.Header.Appearance.TextHAlign = HAlign.Right
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellActivation = Activation.ActivateOnly
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    Case "me_"
                        With col.Header
                            .Caption = "ME"
                        End With
                        col.Width = 40
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellActivation = Activation.ActivateOnly
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    Case "ep_"
                        With col.Header
                            .Caption = "EP €"
                            .ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                        End With
                        col.Width = 80
                        col.Header.Appearance.TextHAlign = HAlign.Right
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellActivation = Activation.ActivateOnly
                        ' N2 shows two decimal places with group separators in the current
                        ' culture, e.g. 1234.5 appears as 1,234.50, or as 1.234,50 under German
                        ' settings.
                        col.Format = "N2"
                        col.MaskInput = "-nnn,nnn,nnn.nn"
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    Case "gp_"
                        With col.Header
                            .Caption = "GP €"
                        End With
                        col.Width = 100
                        col.Header.Appearance.TextHAlign = HAlign.Right
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellActivation = Activation.ActivateOnly
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    ' Every column not named above is hidden and kept out of the column chooser,
                    ' so only these eleven columns can ever be shown by the user.
                    Case Else
                        col.Hidden = True
                        col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                        Continue For
                End Select
            Next
            ' Positions are handed out from 0 upward. With CB_SOA checked the order is ANR 0, ATX
            ' 1, KNR 2, KTX 3, LIE 4, LNR 5, DAT 6, MEN 7, ME_ 8, EP_ 9, GP_ 10. Any of these keys
            ' missing from the data source throws here and is handled by the Catch.
            Dim spaltennummer As Integer = 0
            If CB_SOA.Checked = True Then
                e.Layout.Bands(0).Columns("ANR").Header.VisiblePosition = spaltennummer
                spaltennummer += 1
                e.Layout.Bands(0).Columns("ATX").Header.VisiblePosition = spaltennummer
                spaltennummer += 1
                e.Layout.Bands(0).Columns("KNR").Header.VisiblePosition = spaltennummer
                spaltennummer += 1
                e.Layout.Bands(0).Columns("KTX").Header.VisiblePosition = spaltennummer
                spaltennummer += 1
                e.Layout.Bands(0).Columns("LIE").Header.VisiblePosition = spaltennummer
                spaltennummer += 1
                e.Layout.Bands(0).Columns("LNR").Header.VisiblePosition = spaltennummer
                spaltennummer += 1
                e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = spaltennummer
                spaltennummer += 1
                e.Layout.Bands(0).Columns("MEN").Header.VisiblePosition = spaltennummer
                spaltennummer += 1
                e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = spaltennummer
                spaltennummer += 1
                e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = spaltennummer
                spaltennummer += 1
                e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = spaltennummer
                spaltennummer += 1
            Else
                ' With CB_SOK checked, the cost-centre and supplier columns come first: KNR 0, KTX
                ' 1, LIE 2, LNR 3, then ANR 4, ATX 5, DAT 6, and the rest as with CB_SOA. With
                ' CB_SOL checked, neither branch runs and no positions are set.
                If CB_SOK.Checked = True Then
                    e.Layout.Bands(0).Columns("KNR").Header.VisiblePosition = spaltennummer
                    spaltennummer += 1
                    e.Layout.Bands(0).Columns("KTX").Header.VisiblePosition = spaltennummer
                    spaltennummer += 1
                    e.Layout.Bands(0).Columns("LIE").Header.VisiblePosition = spaltennummer
                    spaltennummer += 1
                    e.Layout.Bands(0).Columns("LNR").Header.VisiblePosition = spaltennummer
                    spaltennummer += 1
                    e.Layout.Bands(0).Columns("ANR").Header.VisiblePosition = spaltennummer
                    spaltennummer += 1
                    e.Layout.Bands(0).Columns("ATX").Header.VisiblePosition = spaltennummer
                    spaltennummer += 1
                    e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = spaltennummer
                    spaltennummer += 1
                    e.Layout.Bands(0).Columns("MEN").Header.VisiblePosition = spaltennummer
                    spaltennummer += 1
                    e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = spaltennummer
                    spaltennummer += 1
                    e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = spaltennummer
                    spaltennummer += 1
                    e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = spaltennummer
                    spaltennummer += 1
                End If
            End If
        Catch ex As Exception
            ' The error is reported, and leaving the method here skips the active-row colours, the
            ' status text, the user layout and the translation below.
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub
        End Try

        'EINFÄRBUNG UND ZEBRA
        If ZEBRA_EIN = True Then

            Dim bn As UltraGridBand
            Try

                ' The active-row colours are set on every band, not just band 0, so child bands
                ' use the same highlight when zebra colouring is on.
                For Each bn In EPANZ.DisplayLayout.Bands

                    With bn.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
                Exit Sub
            End Try
        End If
        ' The status text is cleared and the form repainted once the grid's defaults are in place.
        MyBase.iBS_SetStatusText("")
        Me.Refresh()

        '################ Userbezogen Layout nach der Erstellung laden!
        If EPANZ.iBSLayoutVerwalten = True Then
            ' The saved user layout is loaded only after every default above has been set, so
            ' whatever it applies is layered on top of them. Running it earlier would let this
            ' method overwrite it.
            EPANZ.iBSLayoutLaden()
        End If

        'übersetzung
        iBSTranslate.iBSTranslateGrid(EPANZ)
    End Sub

#End Region

#Region "Selektieren"
    ''' <summary>
    ''' When tsm_SW is checked, every existing cell gets black text on white. This per-cell
    ''' appearance overrides the zebra and column colours for the rows present now. Clearing the
    ''' item does not restore any colours; it only reopens the options menu.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click
        If tsm_SW.Checked = True Then
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim cel As Infragistics.Win.UltraWinGrid.UltraGridCell
            For Each row In EPANZ.Rows
                For Each cel In row.Cells
                    cel.Appearance.ForeColor = Color.Black
                    cel.Appearance.BackColor = Color.White
                Next  'Cells
            Next  'ROw
        Else
            ' Reopening the dropdown keeps the options menu on screen after the click.
            tsm_OPTIONEN.ShowDropDown()
        End If
    End Sub

#End Region

#Region "Kundengröße"
    ''' <summary>
    ''' tsm_08 to tsm_11 form an exclusive group in the same way as the check boxes above. A click
    ''' that would clear the checked item turns it back on. Either way, tsm_OPTIONEN and then its
    ''' submenu tsm_GRAD are reopened so the user stays in the menu.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click

        ' Checked is False here only when the click just cleared this item, so restoring it keeps
        ' exactly one item checked.
        If tsm_08.Checked = False Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        ' The other items, including tsm_12, are cleared so only tsm_08 stays checked.
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        ' The parent menu is opened before the submenu, because tsm_GRAD can only be shown while
        ' tsm_OPTIONEN is open.
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same exclusive pattern as tsm_08_Click: tsm_09 stays checked, and the other four items are
    ''' cleared.
    ''' </summary>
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

    ''' <summary>
    ''' Same exclusive pattern for tsm_10. The other four items, including tsm_12, are cleared.
    ''' </summary>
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

    ''' <summary>
    ''' Same exclusive pattern for tsm_11. Clearing tsm_08, tsm_09, tsm_10 and tsm_12 leaves only
    ''' this item checked, and both menus are reopened afterwards.
    ''' </summary>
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

#End Region


End Class
