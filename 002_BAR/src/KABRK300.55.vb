' Sets up the EPANZ grid of the KABRK300 form each time its layout is initialised. It applies base
' styling, the grouping for band 0, and the selection and filter behaviour, then builds one of two
' column layouts depending on whether PR_VON is empty. With PR_VON empty, eleven item and
' cost-centre columns are captioned, sized and ordered, with the article pair or the cost-centre
' pair first depending on CB_SOA. Otherwise a project view with ten columns is built, and per-ANR
' totals of quantity and total price are written into the rows. Columns not named in the active
' layout are hidden and kept out of the column chooser, and ZEBRA_EIN decides whether shared
' striping colours or per-column colours are used and whether active-row colours are set at the
' end.
Imports BAR.BAR_Subs
Imports BAR.BAR_Subs_2
Imports BAR.BAR_Global
Imports BAR.BAR_Allgemein
Imports GL
Imports GL.GLSub
Imports GL.iBSVariable
Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Ereignisse UltraGrid"
    ''' <summary>
    ''' Handles the Infragistics InitializeLayout event for EPANZ, which fires when the grid's
    ''' layout is built for a data source. Both the columns present and the rows present at that
    ''' moment drive the result, and the project branch totals only the rows that already exist
    ''' then.
    ''' </summary>
    Private Sub EPANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles EPANZ.InitializeLayout
        ' Running display index. Each position assignment takes the current value and then
        ' increments it, so positions come out as 0, 1, 2 and so on, in the order the assignments
        ' appear.
        Dim ColIDX As Integer
        '-Grid Basislayout
        If ZEBRA_EIN = True Then
            ' Striped mode: the shared helper applies the colour pairs to the whole grid, and the
            ' per-column colour assignments further down are skipped while ZEBRA_EIN is True.
            iBSuGrid_InitFarben(EPANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Without striping, cells and rows get solid borders and vertically centred text, and
            ' row colours come from the OZANZ_FARBE_V/H pair set on each visible column below.
            EPANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            EPANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid

            EPANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        '-Grid Bandebenen (Band 0 = keine Bandtrennung)
        Try

            ' Only band 0 is configured in this block; the later loop over all bands touches
            ' nothing but the active-row colours.
            With e.Layout.Bands(0)
                ' One level and a single group T1 with a hidden header. Every visible column is
                ' put into T1 at level 0 below, so the headers form one plain row.
                .LevelCount = 1
                ' Clearing first means a repeated initialisation starts from an empty group
                ' collection instead of adding T1 a second time.
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                ' Hides the group-by box, so there is no drag area for grouping rows by a column.
                e.Layout.GroupByBox.Hidden = True
                '-Grid - automatische Spaltenbreitenanpassung über das ganze Grid
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                '-leere Zeilen im Grid erlauben
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                '-Drag & Drop erlauben
                EPANZ.AllowDrop = True
                '-Spaltenkopfbuttons auch im Zeilenwähler --> Marker zur Sortierung
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                '-Nummerierung der Zeilenselektoren
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                ' The row selector header shows the docs_32 image, and the selectors themselves
                ' are silver and numbered by row index.
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' At most 100 rows can be selected at once.
                e.Layout.Override.MaxSelectedRows = 100

                'Das Tintensymbol in Gridzellen verhindern
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never

                ' The active cell gets a dark blue border of the shared thickness, and its column
                ' header and row selector text turn blue, so the current cell is marked on both
                ' edges of the grid.
                e.Layout.Override.ActiveCellBorderThickness = BAR_GLOBAL.ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                ' The selection overlay reuses the active cell's dark blue border and thickness,
                ' filled with the system highlight colour. Multi-cell operations such as copy and
                ' paste are allowed on all cells.
                EPANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                EPANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_GLOBAL.ActiveCellBorderThickness
                EPANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
                EPANZ.DisplayLayout.Override.AllowMultiCellOperations = Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.All
                ' Hovering over a cell shows dark blue text on a light blue background.
                EPANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                EPANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Default row height of 25; the multi-line description cells get their own
                ' vertical scroll bar.
                EPANZ.DisplayLayout.Override.DefaultRowHeight = 25

                'Vergleichsfilter in die Kopfzeile des U-Grid (ja/nein)
                If iBSVariable.GLDLLVar.SuchzeileInGrid = True Then
                    ' With the global SuchzeileInGrid switch on, a filter row appears under the
                    ' headers and its operator starts as Equals. The columns below set
                    ' AllowRowFiltering to False, except the description columns, which are left
                    ' at Default.
                    EPANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                    EPANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Equals
                Else
                    ' Otherwise the grid's default filter UI and default operator are used.
                    EPANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                    EPANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Default
                End If

                ' An empty PR_VON selects the item/cost-centre layout; any other value selects the
                ' project layout with totals.
                If PR_VON.Value = "" Then
                    ' Every column is first made non-editable and put into group T1. The known
                    ' keys then override the activation, and all other columns fall to Case Else
                    ' and are hidden.
                    For Each CLM As UltraGridColumn In .Columns
                        '-Spaltenbearbeitung verbieten
                        CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        '-Spaltengruppe setzen
                        CLM.Group = .Groups("T1")
                        ' Keys are compared in lower case, so the match does not depend on the
                        ' casing of the column keys.
                        Select Case CLM.Key.ToLower
                            ' Article number: focusable but not editable (ActivateOnly), excluded
                            ' from row filtering, and limited to 15 characters.
                            Case "anr"
                                CLM.Header.Caption = "Artikel"
                                CLM.Header.ToolTipText = "Artikel- oder Positionsnummer"

                                CLM.Width = 100
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                ' Per-column colours are set only in non-striped mode; with
                                ' ZEBRA_EIN the helper's colours stay in effect. The same check
                                ' recurs in every case below.
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                                CLM.MaxLength = 15
                            ' Article description: one of the columns here set to AllowEdit. It is
                            ' shown multi-line with its own scroll bar, edited through the RD_TEXT
                            ' editor component, and left open to the filter row.
                            Case "atx"
                                CLM.Header.Caption = "Bezeichnung"
                                CLM.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe

                                CLM.Width = 200
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
                                CLM.VertScrollBar = True
                                CLM.CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Default
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.Default
                                'Richtig
                                CLM.Level = 0
                                CLM.EditorComponent = RD_TEXT
                            ' Cost-centre number, set up like the article number: focusable, not
                            ' filterable, at most 15 characters. Its tooltip is set to an empty
                            ' string.
                            Case "knr"
                                CLM.Header.Caption = "Kostenstelle"
                                CLM.Header.ToolTipText = ""
                                CLM.Width = 100
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                                CLM.MaxLength = 15
                            ' Cost-centre description, set up like the article description and
                            ' with the same caption Bezeichnung, so the caption alone does not
                            ' tell the two apart.
                            Case "ktx"
                                CLM.Header.Caption = "Bezeichnung"
                                CLM.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                                CLM.Width = 200
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
                                CLM.VertScrollBar = True
                                CLM.CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Default
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.Default
                                'Richtig
                                CLM.Level = 0
                                CLM.EditorComponent = RD_TEXT
                            ' Date column with a tooltip limiting it to delivery notes. No Format
                            ' is set, so values show as the data source supplies them.
                            Case "dat"
                                CLM.Header.Caption = "Datum"
                                CLM.Header.ToolTipText = "Nur bei Lieferscheinen"
                                CLM.Width = 100
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                            ' Quantity is right-aligned like the other numeric columns, but unlike
                            ' EP_ and PRO it has no Format or mask.
                            Case "men"
                                CLM.Header.Caption = "Menge"
                                CLM.Width = 80
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                            ' Unit column: narrow (40) and capped at 4 characters.
                            Case "me_"
                                CLM.Header.Caption = "ME"
                                CLM.Width = 40
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                                CLM.MaxLength = 4
                            ' Unit price, with Kürzel_WE appended to the caption. N2 shows two
                            ' decimals with the current culture's separators, and the mask allows
                            ' an optional minus sign with up to nine integer digits and two
                            ' decimals.
                            Case "ep_"
                                CLM.Header.Caption = "EP " & Kürzel_WE
                                CLM.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe
                                CLM.Width = 80
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                'Anzeige in Euro
                                CLM.Format = "N2"
                                CLM.MaskInput = "-nnn,nnn,nnn.nn"
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                            ' Percentage discount on EP, using the same N2 format and input mask
                            ' as the unit price.
                            Case "pro"
                                CLM.Header.Caption = "%"
                                CLM.Header.ToolTipText = "Prozentualer Nachlaß auf den EP"
                                CLM.Width = 60
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                CLM.Format = "N2"
                                CLM.MaskInput = "-nnn,nnn,nnn.nn"
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                            ' Total price, captioned with Kürzel_WE like EP, but without Format or
                            ' mask.
                            Case "gp_"
                                CLM.Header.Caption = "GP " & Kürzel_WE
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe
                                CLM.Width = 100
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                            ' Invoice date, configured like DAT but with its own caption and
                            ' tooltip.
                            Case "rda"
                                CLM.Header.Caption = "Re.-Datum"
                                CLM.Header.ToolTipText = "Rechnungsdatum"
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe
                                CLM.Width = 100
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                            ' Any key not listed, including RNR, MEA, SUA or SUG when present, is
                            ' hidden. Excluding it from the column chooser keeps users from
                            ' showing it again through that dialog.
                            Case Else
                                'ausblenden und in der Spaltenauswahl nicht anzeigbar machen:
                                CLM.Hidden = True
                                CLM.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                        End Select

                    Next

                    ' Positions are set after the loop, on the final column set. Each key looked
                    ' up here must exist in band 0, because a missing key throws and the Catch
                    ' ends the handler before the closing steps.
                    ColIDX = 0

                    ' With CB_SOA checked, the article pair comes first and the cost-centre pair
                    ' after it: ANR 0, ATX 1, KNR 2, KTX 3, DAT 4, MEN 5, ME_ 6, EP_ 7, PRO 8, GP_
                    ' 9, RDA 10.
                    If CB_SOA.Checked = True Then

                        e.Layout.Bands(0).Columns("ANR").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("ATX").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("KNR").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("KTX").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("MEN").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("PRO").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("RDA").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                    Else
                        ' Unchecked swaps the two pairs to KNR 0, KTX 1, ANR 2, ATX 3; DAT through
                        ' RDA keep positions 4 to 10 in both orders.
                        e.Layout.Bands(0).Columns("KNR").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1

                        e.Layout.Bands(0).Columns("KTX").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1

                        e.Layout.Bands(0).Columns("ANR").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1

                        e.Layout.Bands(0).Columns("ATX").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1

                        e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("MEN").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("PRO").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                        e.Layout.Bands(0).Columns("RDA").Header.VisiblePosition = ColIDX
                        ColIDX = ColIDX + 1
                    End If


                Else
                    ' Project layout: the same start (non-editable, group T1) but a different set
                    ' of known keys. KNR, KTX, DAT, PRO and RDA are not listed and are therefore
                    ' hidden here.
                    For Each CLM As UltraGridColumn In .Columns
                        '-Spaltenbearbeitung verbieten
                        CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        '-Spaltengruppe setzen
                        CLM.Group = .Groups("T1")
                        Select Case CLM.Key.ToLower
                            ' ANR holds the project in this layout. Its caption comes from
                            ' EP_AUS_PNR and is bold, while width, alignment, activation and the
                            ' 15-character limit match the item layout.
                            Case "anr"
                                CLM.Header.Caption = EP_AUS_PNR
                                CLM.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                CLM.Header.ToolTipText = "Projekt"

                                CLM.Width = 100
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                                CLM.MaxLength = 15
                            ' Caption from EP_AUS_PTX, in bold; otherwise the same editable
                            ' multi-line RD_TEXT setup as ATX in the item layout.
                            Case "atx"
                                CLM.Header.Caption = EP_AUS_PTX
                                CLM.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                                CLM.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe

                                CLM.Width = 200
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
                                CLM.VertScrollBar = True
                                CLM.CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Default
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.Default
                                'Richtig
                                CLM.Level = 0
                                CLM.EditorComponent = RD_TEXT
                            ' In this layout the headers of the numeric columns are centred while
                            ' their cells stay right-aligned.
                            Case "men"
                                CLM.Header.Caption = "Menge"

                                CLM.Width = 80
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe

                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                            ' Unit column as in the item layout: 40 wide, left-aligned, capped at
                            ' 4 characters.
                            Case "me_"
                                CLM.Header.Caption = "ME"

                                CLM.Width = 40
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe

                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                                CLM.MaxLength = 4
                            ' Unit price with the same N2 format and mask as in the item layout,
                            ' but with a centred header.
                            Case "ep_"
                                CLM.Header.Caption = "EP " & Kürzel_WE
                                CLM.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe

                                CLM.Width = 80
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly

                                'Anzeige in Euro
                                CLM.Format = "N2"
                                CLM.MaskInput = "-nnn,nnn,nnn.nn"

                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                            ' Total price per row; this is the value summed into SUA and SUG by
                            ' the totals loop below.
                            Case "gp_"
                                CLM.Header.Caption = "GP " & Kürzel_WE
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe

                                CLM.Width = 100
                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                            ' Invoice column, 50 wide and capped at 15 characters.
                            Case "rnr"
                                CLM.Header.Caption = "Rechnung"
                                CLM.Header.ToolTipText = "Positionsnummer"
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe
                                CLM.Width = 50

                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                                CLM.MaxLength = 15

                            ' Quantity subtotal per run of equal ANR. The loop below writes it as
                            ' a three-decimal string on the last row of each run.
                            Case "mea"
                                CLM.Header.Caption = "Menge OZ"
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe
                                CLM.Width = 100

                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                            ' Total-price subtotal per run of equal ANR, written by the loop below
                            ' on the last row of each run.
                            Case "sua"
                                CLM.Header.Caption = "Summe OZ " & Kürzel_WE
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe
                                CLM.Width = 100

                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                            ' Grand total of GP_ over all rows, written by the loop below on the
                            ' last row only.
                            Case "sug"
                                CLM.Header.Caption = "Gesamtumme " & Kürzel_WE
                                CLM.Header.Appearance.BackColor = BAR_GLOBAL.HeaderFarbe
                                CLM.Width = 100

                                CLM.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                CLM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                CLM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                If ZEBRA_EIN = False Then
                                    CLM.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    CLM.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                CLM.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                'Richtig
                                CLM.Level = 0
                            ' Unlisted keys are hidden and removed from the column chooser, as in
                            ' the item layout.
                            Case Else
                                'ausblenden und in der Spaltenauswahl nicht anzeigbar machen:
                                CLM.Hidden = True
                                CLM.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                        End Select
                    Next
                    ' Fixed order for the project layout: ANR 0, ATX 1, MEN 2, ME_ 3, EP_ 4, GP_
                    ' 5, RNR 6, MEA 7, SUA 8, SUG 9. Each key must exist, or the Catch ends the
                    ' handler.
                    ColIDX = 0
                    e.Layout.Bands(0).Columns("ANR").Header.VisiblePosition = ColIDX
                    ColIDX = ColIDX + 1
                    e.Layout.Bands(0).Columns("ATX").Header.VisiblePosition = ColIDX
                    ColIDX = ColIDX + 1
                    e.Layout.Bands(0).Columns("MEN").Header.VisiblePosition = ColIDX
                    ColIDX = ColIDX + 1
                    e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = ColIDX
                    ColIDX = ColIDX + 1
                    e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = ColIDX
                    ColIDX = ColIDX + 1
                    e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = ColIDX
                    ColIDX = ColIDX + 1
                    e.Layout.Bands(0).Columns("RNR").Header.VisiblePosition = ColIDX
                    ColIDX = ColIDX + 1
                    e.Layout.Bands(0).Columns("MEA").Header.VisiblePosition = ColIDX
                    ColIDX = ColIDX + 1
                    e.Layout.Bands(0).Columns("SUA").Header.VisiblePosition = ColIDX
                    ColIDX = ColIDX + 1
                    e.Layout.Bands(0).Columns("SUG").Header.VisiblePosition = ColIDX
                    ColIDX = ColIDX + 1

                    ' With no rows the totals are skipped, which also keeps Rows(0) and Rows(Count
                    ' - 1) from being read on an empty collection.
                    If EPANZ.Rows.Count > 0 Then
                        ' anr_alt holds the ANR of the current run, gp_sum and myMEN accumulate
                        ' that run, and gp_alle accumulates the whole grid. Only adjacent rows
                        ' with the same trimmed ANR form a run, so the subtotals follow the
                        ' current row order.
                        Dim anr_alt As String = iBSStr(EPANZ.Rows(0).Cells("ANR").Value).Trim
                        Dim gp_sum As Decimal = 0
                        Dim gp_alle As Decimal = 0
                        Dim myMEN As Decimal = 0
                        ' Example: ANR A, A, B with GP_ 10, 20, 5 and MEN 1, 2, 3. Rows 0 and 1
                        ' give gp_sum 30 and myMEN 3. At row 2 the ANR changes, so row 1 gets SUA
                        ' 30.00 and MEA 3.000, and the sums restart at 5 and 3. After the loop,
                        ' row 2 gets MEA 3.000, SUA 5.00 and SUG 35.00.
                        For zaehl As Integer = 0 To EPANZ.Rows.Count - 1
                            ' Row 0 always matches anr_alt, because anr_alt was taken from it, so
                            ' the first run begins by adding row 0 in this branch.
                            If iBSStr(EPANZ.Rows(zaehl).Cells("ANR").Value).Trim = anr_alt Then
                                gp_sum += iBSDec(EPANZ.Rows(zaehl).Cells("GP_").Value)
                                myMEN = myMEN + iBSDec(EPANZ.Rows(zaehl).Cells("MEN").Value)
                            Else
                                anr_alt = iBSStr(EPANZ.Rows(zaehl).Cells("ANR").Value).Trim
                                ' On a change of ANR, the finished run's totals go onto the
                                ' previous row, the last row of that run. zaehl - 1 is never
                                ' negative here, since row 0 always matches. The values are stored
                                ' as strings formatted with the current culture's separators.
                                EPANZ.Rows(zaehl - 1).Cells("SUA").Value = gp_sum.ToString("###,###,##0.00")
                                EPANZ.Rows(zaehl - 1).Cells("MEA").Value = myMEN.ToString("###,###,##0.000")
                                ' The new run starts from this row's own values rather than zero,
                                ' because this row is not added in the matching branch.
                                gp_sum = iBSDec(EPANZ.Rows(zaehl).Cells("GP_").Value)
                                myMEN = iBSDec(EPANZ.Rows(zaehl).Cells("MEN").Value)
                            End If
                            ' The grand total takes every row, whichever branch ran.
                            gp_alle += iBSDec(EPANZ.Rows(zaehl).Cells("GP_").Value)
                        Next
                        ' The loop never closes the final run, so its totals and the grand total
                        ' are written onto the last row here.
                        EPANZ.Rows(EPANZ.Rows.Count - 1).Cells("MEA").Value = myMEN.ToString("###,###,##0.000")
                        EPANZ.Rows(EPANZ.Rows.Count - 1).Cells("SUA").Value = gp_sum.ToString("###,###,##0.00")
                        EPANZ.Rows(EPANZ.Rows.Count - 1).Cells("SUG").Value = gp_alle.ToString("###,###,##0.00")
                    End If

                End If
            End With
        Catch ex As Exception
            ' Errors from the column setup, such as a missing column key, are passed to
            ' Fehlermeldung with the stack trace and the exception. The handler then returns,
            ' skipping the active-row colours, status text, layout load, Show and translation.
            Dim st As New StackTrace()
            Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
        '-Akzentfarben ermitteln und setzen
        If ZEBRA_EIN = True Then
            ' Striped mode only: the active row gets the AKT_ZEILE colour pair on every band, not
            ' just band 0.
            Try
                Dim BND As UltraGridBand
                For Each BND In EPANZ.DisplayLayout.Bands
                    With BND.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                ' A failure here also ends the handler before the status text, layout, Show and
                ' translation steps.
                Dim st As New StackTrace()
                Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If
        ' Clears the form's status text and repaints before any stored layout is applied.
        MyBase.iBS_SetStatusText("")
        Me.Refresh()

        ' The managed layout is loaded after all the settings above, so whatever that layout
        ' applies is not overwritten by this handler.
        If EPANZ.iBSLayoutVerwalten = True Then EPANZ.iBSLayoutLaden()
        ' The grid is shown first and then passed to iBSTranslateGrid, after all captions and
        ' tooltips have been set.
        EPANZ.Show()
        iBSTranslateGrid(EPANZ)
    End Sub
#End Region

End Class
