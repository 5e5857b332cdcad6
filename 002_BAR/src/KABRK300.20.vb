' Builds the look and behaviour of the RKANZ grid each time its layout is initialized. It first
' shows a status message and applies either zebra colors or solid borders. It then puts all
' columns of band 0 into one header group, picks a font size for RKANZ and RDANZ from the tsm_
' menu items, and configures filtering. Each bound column is styled by its key, or hidden if its
' key is unknown, and placed in a fixed order, with optional sum footers. Afterwards it sets
' active-row colors, paints rows whose BKRA differs from DD_BKR pink when B_OP is LightSeaGreen,
' loads a saved layout and translates the grid. An exception in the setup is handed to
' Fehlermeldung and ends the handler early.
Imports Infragistics.Win
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports System.Drawing
Imports CYLARIA.ENTW
Imports GL
Imports BAR.BAR_Konst
Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when the grid's layout is initialized. It looks up the columns of band 0 by key, so the
    ''' bound data must supply all 22 keys used below, from DRUK to NL__. If a key is missing, the
    ''' lookup throws and the catch block ends the setup at that point.
    ''' </summary>
    Private Sub RKANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles RKANZ.InitializeLayout
        Dim Band As UltraGridBand
        Dim Col As UltraGridColumn
        ' tt, tl, tb and ts receive the summaries added further down for TE01, RSUM, RNET and
        ' ZSUM.
        Dim tt As SummarySettings
        Dim tx As String
        Dim tl As SummarySettings
        Dim tb As SummarySettings
        Dim ts As SummarySettings
        Dim ColOrd As Integer
        Dim Fehler As Fehlermeldung


        ' Refresh repaints the form at once, so this message is visible while the rest of the
        ' handler runs on the UI thread. The message is cleared again at the end only when no
        ' exception occurs.
        iBS_SetStatusText("Aufbereiten Anzeige...")
        Refresh()

        ' ZEBRA_EIN picks the color scheme for the whole handler. When True, iBSuGrid_InitFarben
        ' gets the four POANZ colors and every per-column color assignment below is skipped. When
        ' False, cells get solid borders and vertically centered text here, and each column sets
        ' its own fore and back colors.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(RKANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            RKANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            RKANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            RKANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Try
            ' Only band 0 is styled column by column; other bands in the layout are touched only
            ' by the active-row colors set after the Try block.
            Band = e.Layout.Bands(0)
            ' Inside this With, members starting with a dot refer to band 0. e.Layout.Override and
            ' RKANZ.DisplayLayout.Override set grid-wide defaults that the bands inherit.
            With Band
                ' LevelCount 1 plus a single group "T1" with its header hidden gives a group
                ' layout with one row of cells per record. Groups.Clear runs first so that a
                ' repeated run does not try to add "T1" a second time.
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                ' ExternalSortMulti lets the user click several headers to set sort indicators,
                ' but the grid does not reorder the rows by itself.
                .Override.HeaderClickAction = HeaderClickAction.ExternalSortMulti
                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns stretches or shrinks all visible columns to fill the grid
                ' width. The Width values set below therefore act as proportions rather than exact
                ' pixel sizes.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                ' Blank rows fill the space below the last data row, so the grid area looks filled
                ' even with few records.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                .Columns.Item("DRUK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                .Columns.Item("DRUK").Group = .Groups(("T1"))
                .Columns.Item("DRUK").Level = 0

                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                ' Extended cell selection with CellSelect on click lets the user select ranges of
                ' cells with the mouse and modifier keys. At most 1000 rows can be selected at
                ' once.
                e.Layout.Override.SelectTypeCell = SelectType.Extended
                e.Layout.Override.CellClickAction = CellClickAction.CellSelect
                e.Layout.Override.MaxSelectedRows = 1000

                e.Layout.Override.ShowInkButton = ShowInkButton.Always ' für Mail

                ' SelectionOverlay (Selektieren)
                RKANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                RKANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                RKANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                ' HotTrack
                RKANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                ' Hot tracking colors the cell under the mouse dark blue on light blue, whether or
                ' not zebra colors are on.
                RKANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' The row height comes from rkanz_zh and is set separately from the font size
                ' chosen next.
                RKANZ.DisplayLayout.Override.DefaultRowHeight = rkanz_zh

                ' The tsm_ menu items are tested in the order 9, 10, 11, 12, and the first checked
                ' one wins. If none is checked, both grids fall back to 8 pt. For example, with
                ' tsm_10 and tsm_12 both checked, RKANZ and RDANZ get 10 pt. RDANZ is set here as
                ' well, so its font size is updated whenever this grid's layout is initialized.
                If tsm_09.Checked Then

                    RKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                    RDANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9

                ElseIf tsm_10.Checked Then

                    RKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                    RDANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10

                ElseIf tsm_11.Checked Then

                    RKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                    RDANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11

                ElseIf tsm_12.Checked Then

                    RKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                    RDANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12

                Else

                    RKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                    RDANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8

                End If

                ' Filtering is switched on for the whole grid. Single columns switch it off again
                ' below: DRUK, RENR, RSUM, ZSUM, TAGE, RNET and MARK.
                RKANZ.DisplayLayout.Override.AllowRowFiltering = DefaultableBoolean.True

                ' When the global SuchzeileInGrid flag is set, the filter appears as an input row
                ' whose operator defaults to Contains, so typing "mei" keeps every row whose value
                ' contains that text. Otherwise the grid's default filter UI and operator are
                ' used.
                If GL.iBSVariable.GLDLLVar.SuchzeileInGrid Then
                    RKANZ.DisplayLayout.Override.FilterUIType = FilterUIType.FilterRow
                    RKANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Contains
                Else
                    RKANZ.DisplayLayout.Override.FilterUIType = FilterUIType.Default
                    RKANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Default
                End If

                ' MARK becomes a check box column; the AllowEdit set for it in the loop is what
                ' lets its cells be toggled.
                .Columns("MARK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("MARK").Group = .Groups(("T1"))
                .Columns("MARK").Level = 0

                ' Every column is first made read-only and put into group T1. The branches below
                ' turn editing back on only for DRUK, TE01, TE07, TE08, ZSUM, ZDAT, RNET and MARK,
                ' and any key without a branch is hidden.
                For Each Col In Band.Columns
                    Col.CellActivation = Activation.NoEdit
                    Col.Group = Band.Groups("T1")

                    ' Keys are compared in lower case, so a bound column named "RENR" or "Renr"
                    ' reaches the "renr" branch.
                    Select Case Col.Key.ToLower
                        Case "druk"
                            Col.Header.Caption = ""
                            Col.Header.Appearance.Image = My.Resources.print_16
                            Col.Header.Appearance.ImageHAlign = HAlign.Center
                            Col.Header.ToolTipText = "Klick: Nur diese Rechnung wird zum Drucken aktiviert."
                            Col.Header.Appearance.TextHAlign = HAlign.Center
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Width = 30
                            ' Without AllowEdit this cell would keep the NoEdit set at the top of
                            ' the loop, and its print button would not respond to clicks.
                            Col.CellActivation = Activation.AllowEdit
                            Col.CellButtonAppearance.Image = My.Resources.print_16
                            Col.CellButtonAppearance.ImageHAlign = HAlign.Center
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = Color.Black
                                Col.CellAppearance.BackColor = Color.LightYellow
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.False
                            Col.Level = 0
                        Case "renr"
                            ' The invoice number header takes its text from TLAktuell rather than
                            ' a fixed caption, and the column is shown in bold.
                            Col.Header.Caption = TLAktuell
                            Col.Header.Appearance.TextHAlign = HAlign.Center
                            Col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            Col.Header.ToolTipText = "Anzeigen: Klick auf die Rechnungsnummer • " & "Drucken: Klick auf das Druckersymbol."
                            Col.Width = 50
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = HAlign.Left
                            Col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.False
                            Col.Level = 0
                        Case "ag01"
                            Col.Header.Caption = "Auftraggeber"
                            Col.Width = 100
                            Col.Header.Appearance.TextHAlign = HAlign.Left
                            Col.Header.ToolTipText = "Doppelklick: Aufrufen der Rechnungsschreibung für eine Rechnung."
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.True
                            Col.Level = 0
                        Case "te01"
                            Col.Header.Caption = "Betreff"
                            Col.Width = 100
                            Col.Header.Appearance.TextHAlign = HAlign.Left
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Header.Appearance.Image = My.Resources.docs_32
                            Col.CellAppearance.TextHAlign = HAlign.Left
                            ' TE01, TE07 and TE08 are editable text columns; only TE01 also shows
                            ' the docs image in its header.
                            Col.CellActivation = Activation.AllowEdit
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.True
                            Col.Level = 0
                        Case "te07"
                            Col.Header.Caption = "Intern"
                            Col.Width = 100
                            Col.Header.Appearance.TextHAlign = HAlign.Left
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = HAlign.Left
                            Col.CellActivation = Activation.AllowEdit
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.True
                            Col.Level = 0
                        Case "te08"
                            Col.Header.Caption = "Bearbeitung"
                            Col.Width = 100
                            Col.Header.Appearance.TextHAlign = HAlign.Left
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = HAlign.Left
                            Col.CellActivation = Activation.AllowEdit
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.True
                            Col.Level = 0

                        Case "rsum"

                            ' The RSUM header follows the document type in DD_TYP: "R", "A" and
                            ' "W" each get their own word followed by BAR_Global.Kürzel_WE. For
                            ' example, "A" with a Kürzel_WE of "EUR" gives "Angebot EUR". Any
                            ' other value leaves the caption unchanged.
                            If DD_TYP.Value = "R" Then

                                Col.Header.Caption = "Rechnung " & BAR_Global.Kürzel_WE

                            ElseIf DD_TYP.Value = "A" Then

                                Col.Header.Caption = "Angebot " & BAR_Global.Kürzel_WE

                            ElseIf DD_TYP.Value = "W" Then

                                Col.Header.Caption = "Wartesaal " & BAR_Global.Kürzel_WE

                            End If

                            Col.Header.ToolTipText = "Summe der Rechnung... inkl. Umsatzsteuer"
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Width = 80
                            Col.Header.Appearance.TextHAlign = HAlign.Center
                            Col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.False
                            Col.Level = 0
                        Case "rdat"
                            Col.Header.Caption = "vom"
                            Col.Width = 65
                            Col.Header.Appearance.TextHAlign = HAlign.Center
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = HAlign.Center
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.True
                            Col.Level = 0

                        Case "zsum"
                            Col.Header.Caption = "Zahlung " & BAR_Global.Kürzel_WE
                            Col.Width = 80
                            Col.Header.Appearance.TextHAlign = HAlign.Center
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = HAlign.Right
                            ' ZSUM and ZDAT can be edited, so payment amount and date can be
                            ' entered directly in the grid.
                            Col.CellActivation = Activation.AllowEdit
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.False
                            Col.Level = 0

                        Case "zdat"
                            Col.Header.Caption = "am"
                            Col.Width = 80
                            Col.Header.Appearance.TextHAlign = HAlign.Center
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = HAlign.Center
                            Col.CellActivation = Activation.AllowEdit
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.True
                            Col.Level = 0

                        Case "tage"
                            ' The header shows only the delta sign; its meaning is given by the
                            ' tooltip.
                            Col.Header.Caption = "Δ"
                            Col.Width = 50
                            Col.Header.Appearance.TextHAlign = HAlign.Center
                            Col.Header.ToolTipText = "Differenz in Tagen = Zahlungsdatum/Tagesdatum - Rechnungsdatum"
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = HAlign.Center
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.False
                            Col.Level = 0
                        Case "bkra"
                            Col.Header.Caption = "Bkr"
                            Col.Width = 60
                            Col.Header.Appearance.TextHAlign = HAlign.Center
                            Col.Header.ToolTipText = "Belegkreis"
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = HAlign.Center
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.True
                            Col.Level = 0
                        Case "zb__"
                            Col.Header.Caption = "ZB"
                            Col.Width = 20
                            Col.Header.Appearance.TextHAlign = HAlign.Center
                            Col.Header.ToolTipText = "Zahlungsbedingungsschlüssel"
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = HAlign.Center
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.True
                            Col.Level = 0
                        Case "rnet"
                            Col.Header.Caption = "Netto " & BAR_Global.Kürzel_WE
                            Col.Width = 80
                            Col.Header.Appearance.TextHAlign = HAlign.Center
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = HAlign.Right
                            ' N2 shows two decimals with group separators. The mask allows an
                            ' optional minus sign, up to nine integer digits and two decimals, so
                            ' 1234.5 is displayed as 1,234.50 and 999,999,999.99 is the largest
                            ' value that can be typed. Separators follow the current culture.
                            Col.Format = "N2"
                            Col.MaskInput = "-nnn,nnn,nnn.nn"
                            Col.CellActivation = Activation.AllowEdit
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.False
                            Col.Level = 0
                        Case "kd__"
                            Col.Header.Caption = "KD-Nr."
                            Col.Width = 40
                            Col.Header.Appearance.TextHAlign = HAlign.Center
                            Col.Header.ToolTipText = "Kundennummer"
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = HAlign.Center
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.True
                            Col.Level = 0
                        Case "kz__"
                            Col.Header.Caption = "Kz"
                            Col.Width = 20
                            Col.Header.Appearance.TextHAlign = HAlign.Center
                            Col.Header.ToolTipText = "Doppelklick: D-->N [Kennzeichen: N,D,B,S]"
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = HAlign.Center
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.True
                            Col.Level = 0

                        Case "mark"

                            Col.Header.Caption = ""
                            Col.Header.Appearance.Image = My.Resources.opts_16
                            Col.Header.Appearance.ImageHAlign = HAlign.Center
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Header.ToolTipText = "Markieren Sie die zu kopierenden Rechnungen, " & "dann mit der Schaltfläche 'K' das Kopieren aktivieren."
                            Col.Header.Appearance.TextHAlign = HAlign.Center

                            Col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            Col.Width = 20
                            Col.CellActivation = Activation.AllowEdit
                            Col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                ' MARK, MAIL, UST_, KOST, PRNR and NL__ use the TLANZ colors. The
                                ' other data columns use the OZANZ colors, and DRUK uses black on
                                ' light yellow.
                                Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Col.AllowRowFiltering = DefaultableBoolean.False
                            Col.Level = 0
                            ' MARK is editable and a tab stop, so its check boxes can be reached
                            ' and toggled by keyboard. The header tooltip ties the marked rows to
                            ' the 'K' button.
                            Col.TabStop = True

                        Case "mail"

                            Col.Header.Caption = "Mail"
                            Col.Header.Appearance.ImageHAlign = HAlign.Left
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Header.ToolTipText = "E-Mail Adresse"
                            Col.Header.Appearance.TextHAlign = HAlign.Center

                            Col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            Col.Width = 100

                            ' MAIL, UST_, KOST, PRNR and NL__ stay read-only but remain tab stops,
                            ' so keyboard navigation still passes through them.
                            Col.CellActivation = Activation.NoEdit
                            Col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Col.AllowRowFiltering = DefaultableBoolean.True
                            Col.Level = 0
                            Col.TabStop = True

                        Case "ust_"

                            Col.Header.Caption = "Ust"
                            Col.Header.Appearance.ImageHAlign = HAlign.Center
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Header.ToolTipText = "Umsatzsteuersatz in %"
                            Col.Header.Appearance.TextHAlign = HAlign.Center

                            Col.CellAppearance.FontData.Bold = DefaultableBoolean.False
                            Col.Width = 40

                            Col.CellActivation = Activation.NoEdit
                            Col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Col.AllowRowFiltering = DefaultableBoolean.True
                            Col.Level = 0
                            Col.TabStop = True

                        Case "kost"

                            Col.Header.Caption = "Kst"
                            Col.Header.Appearance.ImageHAlign = HAlign.Center
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Header.ToolTipText = "Kostentelle"
                            Col.Header.Appearance.TextHAlign = HAlign.Center

                            Col.CellAppearance.FontData.Bold = DefaultableBoolean.False
                            Col.Width = 40

                            Col.CellActivation = Activation.NoEdit
                            Col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Col.AllowRowFiltering = DefaultableBoolean.True
                            Col.Level = 0
                            Col.TabStop = True

                        Case "prnr"

                            Col.Header.Caption = "Projekt"
                            Col.Header.Appearance.ImageHAlign = HAlign.Center
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Header.ToolTipText = "Kostentelle"
                            Col.Header.Appearance.TextHAlign = HAlign.Center

                            Col.CellAppearance.FontData.Bold = DefaultableBoolean.False
                            Col.Width = 40

                            Col.CellActivation = Activation.NoEdit
                            Col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Col.AllowRowFiltering = DefaultableBoolean.True
                            Col.Level = 0
                            Col.TabStop = True

                        Case "nl__"

                            Col.Header.Caption = "NL (%)"
                            Col.Header.Appearance.ImageHAlign = HAlign.Center
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Header.ToolTipText = "Nachlass in %"
                            Col.Header.Appearance.TextHAlign = HAlign.Center

                            Col.CellAppearance.FontData.Bold = DefaultableBoolean.False
                            Col.Width = 40

                            Col.CellActivation = Activation.NoEdit
                            Col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Col.AllowRowFiltering = DefaultableBoolean.True
                            Col.Level = 0
                            Col.TabStop = True

                        ' Columns without a branch are hidden and also left out of the column
                        ' chooser, so the user cannot bring them back from there. Any extra fields
                        ' in the data source therefore stay invisible.
                        Case Else
                            Col.Hidden = True
                            Col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select
                Next

                ' A running counter gives the 22 columns the positions 0 to 21 in the order
                ' listed, e.g. RSUM gets 6 and NL__ gets 21. Inserting a column means adding one
                ' line at its place, which shifts every later column by one. Hidden columns get no
                ' position here.
                Dim ColOrdinal As Integer = 0

                e.Layout.Bands(0).Columns("DRUK").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("RENR").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("AG01").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("TE01").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("TE07").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("TE08").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("RSUM").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("RDAT").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("ZSUM").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("ZDAT").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("TAGE").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("BKRA").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("ZB__").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("RNET").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("KD__").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("KZ__").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("MARK").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("MAIL").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("UST_").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("KOST").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1
                e.Layout.Bands(0).Columns("PRNR").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1

                e.Layout.Bands(0).Columns("NL__").Header.VisiblePosition = ColOrdinal
                ColOrdinal += 1


                ' Footers go below the rows with no caption and no spacing, in the FARBE_WIF
                ' colors. These settings apply even when rkanz_mit_summe is off and no summaries
                ' exist.
                e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom

                e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0
                e.Layout.Override.SummaryFooterSpacingBefore = 0


                e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

                ' Sum footers are built only when rkanz_mit_summe is set.
                If rkanz_mit_summe Then

                    tt = Nothing
                    tl = Nothing
                    tb = Nothing
                    ts = Nothing

                    ' Summaries are added only while band 0 has none, so running this handler
                    ' again on the same band does not stack a second row of totals.
                    If .Summaries.Count = 0 Then

                        '  Summe einer Spalte zuweisen
                        tt = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("TE01"))

                        ' The format "Σ" has no {0} placeholder, so the footer cell under Betreff
                        ' shows only the sigma sign, as a label for the totals to its right.
                        tt.DisplayFormat = "Σ"
                        tt.Appearance.TextHAlign = HAlign.Left
                        tt.Appearance.TextVAlign = VAlign.Middle
                        tt.Tag = ""
                        tt.Appearance.BackColor = BAR_Global.FARBE_WIF_H
                        tt.Appearance.BorderColor = BAR_Global.FARBE_WIF_V
                        tt.Appearance.FontData.Bold = DefaultableBoolean.True

                        ' RSUM, RNET and ZSUM totals use "{0:###,###,##0.00}". A total of
                        ' 1234567.5 shows as 1,234,567.50, and zero shows as 0.00 because the
                        ' units digit and both decimals are always written. Separators follow the
                        ' current culture.
                        tl = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("RSUM"))
                        tl.DisplayFormat = "{0:###,###,##0.00}"
                        tl.Appearance.TextHAlign = HAlign.Right
                        tl.Appearance.TextVAlign = VAlign.Middle
                        tl.Tag = ""
                        tl.Appearance.BackColor = BAR_Global.FARBE_WIF_H
                        tl.Appearance.BorderColor = BAR_Global.FARBE_WIF_V
                        tl.Appearance.FontData.Bold = DefaultableBoolean.True

                        tb = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("RNET"))
                        tb.DisplayFormat = "{0:###,###,##0.00}"
                        tb.Appearance.TextHAlign = HAlign.Right
                        tb.Appearance.TextVAlign = VAlign.Middle
                        tb.Tag = ""
                        tb.Appearance.BackColor = BAR_Global.FARBE_WIF_H
                        tb.Appearance.BorderColor = BAR_Global.FARBE_WIF_V
                        tb.Appearance.FontData.Bold = DefaultableBoolean.True

                        ts = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("ZSUM")) 'Summe
                        ts.DisplayFormat = "{0:###,###,##0.00}"
                        ts.Appearance.TextHAlign = HAlign.Right
                        ts.Appearance.TextVAlign = VAlign.Middle
                        ts.Tag = ""
                        ts.Appearance.BackColor = BAR_Global.FARBE_WIF_H
                        ts.Appearance.BorderColor = BAR_Global.FARBE_WIF_V
                        ts.Appearance.FontData.Bold = DefaultableBoolean.True

                    Else

                        tl = .Summaries(0)
                        tb = .Summaries(0)
                        ts = .Summaries(0)

                    End If

                End If

            End With
        Catch ex As Exception

            ' Any failure in the setup above passes the current call stack and the exception to
            ' Fehlermeldung. Exit Sub then skips the active-row colors, the pink marking, clearing
            ' the status text, layout loading and translation, so the status line keeps
            ' "Aufbereiten Anzeige...".
            Dim callStack As New StackTrace()  ' get call stack

            Fehler = New Fehlermeldung(callStack, ex, False, "")

            Exit Sub

        End Try

        ' With zebra colors on, every band in the layout, not only band 0, gets the AKT_ZEILE
        ' colors for its active row.
        If ZEBRA_EIN Then

            Try

                Dim iband As BandEnumerator = RKANZ.DisplayLayout.Bands.GetEnumerator

                While iband.MoveNext

                    Dim gridBand As UltraGridBand = iband.Current
                    Dim ov As UltraGridOverride = gridBand.Override

                    ov.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    ov.ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    ' Setting ov to Nothing only drops the local reference; the colors stay on the
                    ' band's override.
                    ov = Nothing

                End While


            Catch ex As Exception

                ' A failure here is reported the same way and also ends the handler before the
                ' status text is cleared.
                Dim callStack As New StackTrace()  ' get call stack

                Dim FehlerZebra As New Fehlermeldung(callStack, ex, False, "")

                Exit Sub

            End Try

        End If

        ' B_OP's back color acts as an on/off switch. Only when it is LightSeaGreen are the rows
        ' compared with the value selected in DD_BKR. With no rows, the loop body never runs.
        If B_OP.BackColor = Color.LightSeaGreen Then

            For akt As Integer = 0 To RKANZ.Rows.Count - 1

                ' Each top-level row's BKRA value is compared with DD_BKR.Value. For example, with
                ' "02" selected, a row holding "05" is painted LightPink, while rows holding "02"
                ' keep their normal color.
                If DD_BKR.Value <> RKANZ.Rows(akt).Cells("BKRA").Value Then

                    RKANZ.Rows(akt).Appearance.BackColor = Color.LightPink

                End If

            Next

        End If

        ' The status text is cleared and the form repainted only on the path without exceptions.
        iBS_SetStatusText("")
        Refresh()

        ' When the grid manages layouts, the saved layout is loaded after all the settings above,
        ' so whatever it stores is applied on top of them.
        If RKANZ.iBSLayoutVerwalten Then RKANZ.iBSLayoutLaden()

        ' Translation runs last, after every caption and tooltip in this handler has been set.
        iBSTranslateGrid(RKANZ)

    End Sub
End Class
