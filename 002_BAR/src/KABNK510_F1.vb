' Formats the OZANZ grid each time its layout is initialized, which turns the bound position data
' into a fixed comparison table of quantities, hours and amounts. The handler first picks one of
' two color schemes: zebra colors through iBSuGrid_InitFarben, or solid cell borders plus
' per-column colors. It then sets band-wide behaviour and configures each known column by
' lower-cased key, hiding every other column. Next it fixes the visible order of the 17 shown
' columns and styles single rows by their PART and KZST values. Finally it applies active-row
' colors in zebra mode, loads a saved layout when iBSLayoutVerwalten is set, translates the grid
' and clears the status text; any exception in the formatting blocks reports through Fehlermeldung
' and returns early, leaving the status text in place.
Imports GL
Imports GL.iBSTranslate

Partial Friend Class KABNK510
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Anzeigeraster initialisieren "

    ''' <summary>
    ''' Runs on OZANZ.InitializeLayout, so it repeats whenever the grid rebuilds its layout. It
    ''' reads the form-level values ZEBRA_EIN, HeaderFarbe, ActiveCellBorderThickness, the
    ''' OZANZ_/POANZ_/AKT_ZEILE_ colors and dtKABPOS. Because each run starts by clearing the
    ''' groups, running it again gives the same result.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        ' Repaints the form right away so the status message is visible before the formatting work
        ' below holds the UI thread.
        Me.Refresh()

        ' Zebrastreifen eingestellt ?
        If ZEBRA_EIN = True Then
            ' In zebra mode the row coloring is handed to iBSuGrid_InitFarben. For that reason the
            ' per-column ForeColor/BackColor assignments further down run only when ZEBRA_EIN is
            ' False.
            Call iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Rahmenlinien
            OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            ' Solid cell and row borders are drawn only in the non-zebra scheme, where the rows
            ' have no alternating colors to separate them.
            OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            ' Cell text is centered vertically only in this branch; in zebra mode the vertical
            ' alignment comes from whatever iBSuGrid_InitFarben sets.
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        ' Everything from the band setup through the row styling shares this one Try. An exception
        ' at any column or cell step therefore abandons the rest of the formatting, including the
        ' column order and row colors.
        Try
            ' Spaltenüberschriften und -breiten
            With e.Layout.Bands(0)
                ' A single row level, with one hidden group "T1" that holds every column. The
                ' groups are cleared before "T1" is added, so a repeated run does not leave
                ' leftover groups behind, and the column loop can always find "T1" by key.
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                ' With ExternalSortMulti, a header click only sets sort indicators, and several
                ' columns can be marked at once; the grid does not reorder the rows by itself.
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.ExternalSortMulti

                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns scales every visible column to fill the grid width. The widths
                ' set below (30 to 150) therefore act as relative proportions, not fixed pixels.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                ' Empty rows fill the space under the last data row, so a short position list
                ' still shows a full grid.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' Row selectors are switched off here. The number style, header style, image and
                ' back color set on the next lines only show when selectors are displayed again.
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ExtendFirstColumn
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' Allows up to 9999 rows to be selected at once with the extended selection set
                ' below.
                e.Layout.Override.MaxSelectedRows = 9999

                ' The ink button appears only when ink input is available on the machine.
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
                ' The same thickness value is used for the active-cell border and the selection
                ' overlay border, so both outlines match.
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                ' Hot-tracking gives the cell under the mouse dark blue text on light blue.
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Extended selection together with RowSelect means a click selects whole rows,
                ' with Shift and Ctrl extending the selection. Because cells start disabled,
                ' clicks select rather than edit, except in LEME.
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

                ' Spalteneinstellungen 
                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
                ' Used only after the column loop, as a running counter for VisiblePosition
                ' starting at 0.
                Dim iHoehe As Int32
                For Each col In .Columns
                    ' Every column starts disabled, so no cell can be edited. Only LEME is
                    ' switched back to AllowEdit further down.
                    col.CellActivation() = Infragistics.Win.UltraWinGrid.Activation.Disabled

                    ' Spaltengruppe zuordnen
                    col.Group = .Groups.Item("T1")

                    ' Keys are lower-cased before they are compared, so a column key in any casing
                    ' matches its case. Keys that match no case fall through to Case Else and are
                    ' hidden.
                    Select Case col.Key.ToLower
                        Case "droz" ' Dezimal-Rubrikziffer
                            ' The DROZ header shows the number of rows in dtKABPOS instead of a
                            ' fixed title. For example, 123 rows give "123". Zero rows give an
                            ' empty header, because "#" placeholders suppress a lone zero. Counts
                            ' above five digits still print in full, e.g. 123456 gives "123456".
                            col.Header.Caption = dtKABPOS.Rows.Count.ToString("#####")
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            ' Column-level colors apply only without zebra striping. The same test
                            ' repeats in every case below, so both color schemes stay separate.
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            ' Row filtering is off here and in every other column except ME__ and
                            ' PART, which are the only two offering a filter.
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            ' Level 0 is the only level because LevelCount is 1. TabStop False on
                            ' every configured column means the Tab key does not move between
                            ' cells of this grid.
                            col.Level = 0
                            col.TabStop = False

                        Case "lvme"
                            col.Header.Caption = "LV Menge"
                            col.Width = 60
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            col.Level = 0
                            col.TabStop = False

                        Case "reme"
                            col.Header.Caption = "RE Menge"
                            col.Width = 60
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            ' This tooltip, like the others on REME, LEME, GSME and the
                            ' differences, explains what the value means. The remaining columns
                            ' repeat the hint about showing and hiding columns.
                            col.Header.ToolTipText = "Rechnungsmenge lt. Mengenermittlung"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            col.Level = 0
                            col.TabStop = False

                        Case "leme"
                            col.Header.Caption = "LE Menge"
                            col.Width = 60
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = "Leistungsmenge lt. Eingabe"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            ' LEME is the only column turned back from Disabled to AllowEdit, so
                            ' the entered performance quantity is the one value a user can type
                            ' into this grid.
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            col.Level = 0
                            col.TabStop = False

                        Case "gsme"
                            col.Header.Caption = "GS Menge"
                            col.Width = 60
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            ' The tooltip describes GSME as RE + LE, but nothing in this handler
                            ' computes that value; the grid only displays what the data source
                            ' supplies.
                            col.Header.ToolTipText = "Gesamtmenge = Rechnungsmenge + Leistungsmenge"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            col.Level = 0
                            col.TabStop = False

                        Case "dime"
                            ' DIME, DIST and DIEP all carry the caption "Δ=LV-GS". They are told
                            ' apart only by their tooltips and their positions after the quantity,
                            ' hour and amount columns.
                            col.Header.Caption = "Δ=LV-GS"
                            col.Width = 60
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = "Differenzmenge = LV-Menge - Gesamtmenge"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            col.Level = 0
                            col.TabStop = False

                        Case "me__"
                            col.Header.Caption = "ME"
                            ' ME__ and PART are the narrowest columns at width 30, before the
                            ' AutoFit scaling.
                            col.Width = 30
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

                            col.Level = 0
                            col.TabStop = False

                        Case "kurz"
                            col.Header.Caption = "Kurztext"
                            ' Kurztext gets the largest width, 150, so after proportional scaling
                            ' it takes the biggest share of the grid width.
                            col.Width = 150
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            col.Level = 0
                            col.TabStop = False

                        Case "part"
                            col.Header.Caption = "Art"
                            col.Width = 30
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = "Positionsart"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

                            col.Level = 0
                            col.TabStop = False

                        Case "stdv"
                            col.Header.Caption = "Ansatz h"
                            col.Width = 40
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = "Stundenansatz in h"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            col.Level = 0
                            col.TabStop = False

                        Case "lvst"
                            col.Header.Caption = "LV x h"
                            col.Width = 60
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = "LV-Menge x Stundenansatz"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            col.Level = 0
                            col.TabStop = False

                        Case "gsst"
                            col.Header.Caption = "GS x h"
                            col.Width = 60
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = "Sollstunden=Gesamtmenge x Stundenansatz"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            col.Level = 0
                            col.TabStop = False

                        Case "dist"
                            col.Header.Caption = "Δ=LV-GS"
                            col.Width = 60
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = "Differenzstunden = Gesamtstunden LV - Gesamtstunden Soll"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            col.Level = 0
                            col.TabStop = False

                        Case "ep__"
                            col.Header.Caption = "EP €"
                            col.Width = 40
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = "EP in €"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            col.Level = 0
                            col.TabStop = False

                        Case "lvep"
                            col.Header.Caption = "LV x EP €"
                            col.Width = 60
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = "LV-Menge x EP"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            col.Level = 0
                            col.TabStop = False

                        Case "gsep"
                            col.Header.Caption = "GS x EP"
                            col.Width = 60
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = "Gesamtmenge x EP"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            col.Level = 0
                            col.TabStop = False

                        Case "diep"
                            col.Header.Caption = "Δ=LV-GS"
                            col.Width = 60
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = "Differenzbetrag = Gesamtbetrag LV - Gesamtbetrag Soll"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            col.Level = 0
                            col.TabStop = False

                        Case Else
                            ' Every column not listed above is hidden and removed from the column
                            ' chooser, so the user cannot show it again. KZST is one of these
                            ' hidden columns, and its cell values are still read below for row
                            ' styling.
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next

                ' Spaltenreihenfolge
                iHoehe = 0
                ' Sets visible positions 0 to 16 for the 17 shown columns in this fixed order. If
                ' any of these keys is missing from the data source, the lookup fails and the
                ' handler leaves through the Catch before any rows are styled.
                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("REME").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("LEME").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("GSME").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("DIME").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("PART").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("STDV").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("LVST").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("GSST").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("DIST").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("LVEP").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("GSEP").Header.VisiblePosition = iHoehe : iHoehe += 1
                e.Layout.Bands(0).Columns("DIEP").Header.VisiblePosition = iHoehe : iHoehe += 1

                ' Rowfarben gemäß Positionsart
                Dim zeile As Infragistics.Win.UltraWinGrid.UltraGridRow
                ' Walks the top-level rows of OZANZ and styles them cell by cell. A row can
                ' receive both the PART background and the KZST text styling.
                For Each zeile In OZANZ.Rows
                    ' Any row with a non-empty PART, as returned by iBSStr, gets a PeachPuff
                    ' background on all 17 visible cells. This is set on each cell, on top of the
                    ' column or zebra colors.
                    If iBSStr(zeile.Cells("PART").Value) <> "" Then
                        zeile.Cells("DROZ").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("LVME").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("REME").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("LEME").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("GSME").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("DIME").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("ME__").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("KURZ").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("PART").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("STDV").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("LVST").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("GSST").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("DIST").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("EP__").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("LVEP").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("GSEP").Appearance.BackColor = Color.PeachPuff
                        zeile.Cells("DIEP").Appearance.BackColor = Color.PeachPuff
                    End If

                    If iBSStr(zeile.Cells("KZST").Value) = "T" Then ' Titelzeile
                        zeile.Cells("DROZ").Appearance.ForeColor = Color.Blue
                        zeile.Cells("DROZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        zeile.Cells("KURZ").Appearance.ForeColor = Color.Blue
                        zeile.Cells("KURZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    End If

                    ' Rows with KZST "T" or "S" get bold blue text in DROZ, KURZ and the six hour
                    ' and amount total columns LVST, GSST, DIST, LVEP, GSEP and DIEP. Quantity
                    ' columns and EP__ keep their normal text. For example, a row with KZST "S"
                    ' and PART "X" shows a peach background with bold blue text in those eight
                    ' cells.
                    If (iBSStr(zeile.Cells("KZST").Value) = "T") Or (iBSStr(zeile.Cells("KZST").Value) = "S") Then
                        zeile.Cells("DROZ").Appearance.ForeColor = Color.Blue
                        zeile.Cells("DROZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        zeile.Cells("KURZ").Appearance.ForeColor = Color.Blue
                        zeile.Cells("KURZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        zeile.Cells("LVST").Appearance.ForeColor = Color.Blue
                        zeile.Cells("LVST").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        zeile.Cells("GSST").Appearance.ForeColor = Color.Blue
                        zeile.Cells("GSST").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        zeile.Cells("DIST").Appearance.ForeColor = Color.Blue
                        zeile.Cells("DIST").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        zeile.Cells("LVEP").Appearance.ForeColor = Color.Blue
                        zeile.Cells("LVEP").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        zeile.Cells("GSEP").Appearance.ForeColor = Color.Blue
                        zeile.Cells("GSEP").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        zeile.Cells("DIEP").Appearance.ForeColor = Color.Blue
                        zeile.Cells("DIEP").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    End If
                Next zeile

            End With

        Catch ex As Exception
            ' Reports the exception with the current stack trace. Exit Sub then skips the
            ' active-row colors, layout loading, translation and the status reset, so the grid
            ' keeps whatever formatting was applied before the failure.
            Dim neuerFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' AKT_ZEILE-Farben setzen
        If ZEBRA_EIN = True Then
            ' Active-row colors are set only in zebra mode and are applied to every band's
            ' Override. A failure here also returns before layout loading and translation.
            Try
                For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In OZANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next band

            Catch ex As Exception
                Dim neuerFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' Layout laden
        If OZANZ.iBSLayoutVerwalten = True Then Call OZANZ.iBSLayoutLaden()

        ' Sprachumschaltung
        Call iBSTranslateGrid(OZANZ)
        ' Clears the status message set at the start. This is reached only when neither Catch
        ' block has exited the handler.
        iBS_SetStatusText("")

        ' The final repaint shows the loaded layout, the translated captions and the cleared
        ' status text together.
        Me.Refresh()
    End Sub

#End Region

End Class
