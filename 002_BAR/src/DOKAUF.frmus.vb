' Prepares the DRANZ position grid each time its layout is initialised. It sets grid-wide
' appearance, then builds one of two column sets depending on whether the tsm_TLANZ menu item is
' checked. It fixes the column order and colours each row already in the grid by the single-letter
' code in its hidden TYP column. The font size, the quantity caption and the view are read from
' menu items at that moment, so changing those items has no effect until the layout is initialised
' again. The cost-type names k1_bez to k9_bez, the factors bf2 to bf9 and mlb feed only captions,
' tooltips and widths of the cost columns. Once columns and colours are in place, the saved layout
' is loaded, captions are translated and the grid is shown, with the form-level flag nichts_machen
' held True for the whole pass.
Imports CYLARIA.ENTW.iBS
Imports GL.GLEXPORT
Imports GL.iBSKOMPLETT
Imports GL.GLModule
Imports GL.iBSTranslate
Imports Infragistics.Win.Printing
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win
Imports Infragistics.Shared
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABUR255
    Inherits iBSForm

    ''' <summary>
    ''' Bound through Handles to DRANZ.InitializeLayout, so the grid raises it whenever it builds a
    ''' layout, rather than other code calling it directly. The steps are ordered so that later
    ''' settings win over earlier ones: base colours first, then layout-wide overrides, then
    ''' per-column setup, then positions, then per-cell colours, then the saved layout and
    ''' translation. Moving a step changes which setting ends up visible.
    ''' </summary>
    Private Sub DRANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout

        ' Refresh repaints at once so the status text is visible before the long layout pass
        ' blocks the window.
        MyBase.iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        Me.Refresh()

        ' Held True for the whole layout pass and set back to False only at the end of this
        ' method. An exception that escapes before then leaves it True.
        nichts_machen = True

        ' With ZEBRA_EIN the base colours come from iBSuGrid_InitFarben. The per-cell colours set
        ' in the row loops below are applied later and override them for every row type they
        ' handle.
        If ZEBRA_EIN = True Then
            ' Only the first and third POANZ colour pairs are passed here. The third pair,
            ' POANZ_FARBE_V3 and POANZ_FARBE_H3, is used again for T rows in the row loops, so
            ' changing it affects both the zebra base colours and T rows. The second pair is used
            ' in this method only for P and Q rows.
            iBSuGrid_InitFarben(DRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Without ZEBRA_EIN no base row colours are set, so rows whose TYP code has no branch
            ' in the loops below keep the grid's default colours. The three settings in this
            ' branch are set again further down in both cases, so the outcome for borders and
            ' alignment is the same either way.
            DRANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        ' Only band 0 is configured. The column loops, the positioning and the row loops below all
        ' work on this band and on the grid's top-level rows.
        With e.Layout.Bands(0)

            ' With a single level, every column sits on level 0 of one header row. This matches
            ' the Level = 0 set on each column below.
            .LevelCount = 1

            ' Clearing first keeps the key T1 unique when the layout is initialised again for the
            ' same grid.
            .Groups.Clear()
            ' T1 serves only as a container for the columns, so its header is hidden.
            .GroupHeadersVisible = False
            ' The key T1 is looked up again by Groups("T1") in both column loops. If it is renamed
            ' here, it must be renamed in both lookups as well, or the columns will not find their
            ' group.
            .Groups.Add("T1")

            ' ExternalSortSingle only sets the sort indicator on the clicked header. The grid does
            ' not reorder the rows itself.
            .Override.HeaderClickAction = HeaderClickAction.ExternalSortSingle

        End With

        ' From here on the settings apply to the whole layout as defaults. They hold for every
        ' column unless a column sets its own value, as several columns below do for alignment,
        ' row filtering and multi-line.
        With e.Layout

            ' Hiding the group-by box keeps users from grouping the rows by dragging a header into
            ' it.
            .GroupByBox.Hidden = True
            ' The widths set below act as proportions, not exact pixels, because all columns are
            ' scaled to fill the grid. For example, in the view without tsm_TLANZ the widths add
            ' up to 1310, so on a grid about 1000 pixels wide BEZ's 200 comes out near 150.
            .AutoFitStyle = UltraWinGrid.AutoFitStyle.ResizeAllColumns
            ' Empty rows only fill the space below the last data row and carry no TYP value, so
            ' the colouring loops below give them no colour.
            .EmptyRowSettings.ShowEmptyRows = True 'Leerzeilen anzeigen

            ' Only the border colour of the scroll bars is changed. The rest of their look stays
            ' at the grid defaults.
            .ScrollBarLook.Appearance.BorderColor = Color.AliceBlue


            ' Row selectors add a narrow column at the left edge of each row. Its header shows the
            ' docs_32 image, and its cells are drawn silver, as set below.
            .Override.RowSelectors = DefaultableBoolean.True
            ' Row numbers follow the on-screen order of the rows, not their index in the data.
            .Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex


            .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default

            .Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            ' docs_32 is read through the strongly typed My.Resources class, so removing or
            ' renaming that resource breaks the build instead of failing at run time.
            .Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            ' The silver selector background is fixed here and not taken from the ZEBRA_EIN
            ' colours or the TYP colours. The selector column therefore looks the same for every
            ' row type.
            .Override.RowSelectorAppearance.BackColor = Color.Silver

            ' Caps a multi-row selection at 1000 rows.
            .Override.MaxSelectedRows = 1000
            ' The ink button appears only where ink input is available. On machines without pen
            ' input no such button is added to edit cells.
            .Override.ShowInkButton = ShowInkButton.WhenInkAvailable

            ' Selected and active rows get exactly the same colours, blue text on light grey. The
            ' active row is told apart from the other selected rows only by the dark blue border
            ' of the active cell set below.
            .Override.SelectedRowAppearance.ForeColor = Color.Blue
            .Override.SelectedRowAppearance.BackColor = Color.LightGray
            .Override.ActiveRowAppearance.ForeColor = Color.Blue
            .Override.ActiveRowAppearance.BackColor = Color.LightGray

            ' The same ActiveCellBorderThickness also sets the selection overlay border below.
            ' Change both together or they will differ.
            .Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            .Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            ' The header and row selector of the active cell turn blue, matching the blue text of
            ' the active row, so the current cell can be traced from both the top and the left
            ' edge.
            .Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            .Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

            ' SystemColors.Highlight follows the Windows colour scheme, so the overlay colour can
            ' differ between machines, while its border stays dark blue.
            DRANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            DRANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            DRANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            ' Hot tracking colours the cell under the mouse pointer. Because it is set on the
            ' layout override, it applies to every column in both views.
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' If this is changed to True, EP_ in both views, and EIN, STD, KOS and ZFA in the
            ' other view, still stay single-line, because they set CellMultiLine to False on the
            ' column itself.
            .Override.CellMultiLine = DefaultableBoolean.False

            ' These three run after the ZEBRA_EIN branch in both cases. They override anything
            ' iBSuGrid_InitFarben sets for cell border, row border and vertical alignment.
            DRANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle


            .Override.RowSizing = 3

            ' The default row height comes from dranz_zh. The font size chosen below does not
            ' change it.
            DRANZ.DisplayLayout.Override.DefaultRowHeight = dranz_zh
            ' The first checked item wins, so if several are checked the smallest size is used. If
            ' none is checked, the size is 8 points.
            If tsm_09.Checked Then
                ' The size goes on the layout-wide cell appearance, so it reaches every cell
                ' unless a row branch below sets a size of its own. T rows and G rows do that for
                ' BEZ.
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                ' 8 points is also the fixed size T rows get in BEZ in the tsm_TLANZ view. With no
                ' size item checked, T rows therefore look like the other rows in that cell. With
                ' tsm_12 checked, for example, T rows show BEZ at 8 points against 12 elsewhere.
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If


        End With

        ' tsm_TLANZ picks one of two column sets. When checked, the view shows STD and KA1 to KA9
        ' per cost type. Otherwise it shows KA_, EIN, STD, KOS and ZFA. DOZ, LVM, DIM, BEZ, RAF,
        ' RAL, EP_, GP_ and KOM appear in both.
        If tsm_TLANZ.Checked = True Then

            ' Each column of band 0 passes through here once, whether or not a Case names it. The
            ' widths in this view add up to 1550 when all of k2_bez to k9_bez are filled, and each
            ' empty name takes 60 away. With k6_bez to k9_bez empty, for example, the total is
            ' 1310, and BEZ gets 200 of 1310 of the grid width.
            For Each uc As UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns

                ' Every column starts Disabled. Only the Case branches that set NoEdit or
                ' AllowEdit change that. KOM is the only column set to AllowEdit.
                uc.CellActivation = Activation.Disabled
                ' Once the band has groups, a column is laid out only if it belongs to one. So
                ' every column is put into T1, including the ones hidden below.
                uc.Group = e.Layout.Bands(0).Groups("T1")

                ' The key is lowered before matching, so every Case label must be written in lower
                ' case.
                Select Case uc.Key.ToLower

                    ' DOZ, LVM, DIM and BEZ set no CellActivation, so they stay Disabled from the
                    ' first step of the loop. The tooltip only puts text on the header; this
                    ' method does nothing itself when a header is clicked.
                    Case "doz"

                        uc.Header.Caption = "OZ"
                        uc.Width = 100
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Left
                        ' Row filtering is switched off column by column for every named column.
                        ' The header of each visible column therefore offers no filter, even if
                        ' filtering is enabled elsewhere in the layout.
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.TabStop = True
                        uc.Level = 0

                    ' The caption is chosen from the menu state at the moment the layout is
                    ' initialised. Checking tsm_MH_FA or tsm_MH_VA afterwards changes nothing
                    ' until this method runs again.
                    Case "lvm"

                        ' If both items are checked, FA takes precedence over VA. If neither is
                        ' checked, the caption is LV Menge.
                        If tsm_MH_FA.Checked Then
                            uc.Header.Caption = "FA Menge"
                        ElseIf tsm_MH_VA.Checked Then
                            uc.Header.Caption = "VA Menge"
                        Else
                            uc.Header.Caption = "LV Menge"
                        End If

                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 90
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.TabStop = True
                        uc.Level = 0

                    ' At 50, DIM has the narrowest fixed width of the columns both views share.
                    ' Like every width here it acts as a proportion. In the other view, 50 of 1310
                    ' on a grid about 1000 pixels wide comes to roughly 38 pixels.
                    Case "dim"

                        uc.Header.Caption = "ME"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.Width = 50
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.CellAppearance.TextHAlign = HAlign.Left
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.TabStop = True
                        uc.Level = 0

                    ' BEZ is the widest column in both views at 200. Only its caption differs
                    ' between them, and its header is left-aligned, unlike the centred numeric
                    ' headers.
                    Case "bez"

                        uc.Header.Caption = "Kurztext"
                        uc.Width = 200
                        uc.Header.Appearance.TextHAlign = HAlign.Left
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Left
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.TabStop = True
                        uc.Level = 0


                    ' Unlike most numeric columns in this view, STD and KA1 do not set TabStop, so
                    ' they keep whatever tab setting the column already had.
                    Case "std"

                        ' The caption is built from k1_bez. An empty k1_bez leaves only the unit
                        ' in the header.
                        uc.Header.Caption = k1_bez & " /h"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 60
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        ' NoEdit lets the cell become active and its text be selected but not
                        ' changed. Disabled, which every column starts with, keeps the cell from
                        ' becoming active at all.
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0

                    ' KA1 keeps width 60 even when k1_bez is empty, whereas KA2 to KA9 collapse to
                    ' 0. Its tooltip shows mlb, while KA2 to KA9 show bf2 to bf9. With k1_bez set
                    ' to Montage, for example, STD reads "Montage /h" and KA1 reads "Montage /€".
                    Case "ka1"

                        uc.Header.Caption = k1_bez & " /€"
                        uc.Header.ToolTipText = "Mittellohn: " & mlb & " [Diese Spaltenbreite synchronisiert die anderen Spaltenbreiten]"
                        uc.Width = 60
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe

                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0

                    Case "ka2"

                        uc.Header.Caption = k2_bez & " €"
                        ' bf2 is joined into the tooltip with &, so whatever text it converts to
                        ' appears as it stands after the label.
                        uc.Header.ToolTipText = "Zuschlagsfaktor: " & bf2

                        ' An empty cost-type name collapses the column to width 0 instead of
                        ' hiding it. The column stays in the layout and keeps its position.
                        If k2_bez = "" Then
                            uc.Width = 0
                        Else
                            uc.Width = 60
                        End If

                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.TabStop = True
                        uc.Level = 0

                    ' KA3 to KA9 repeat the KA2 pattern, each with its own name and factor. Only
                    ' the order of the assignments differs between them, which has no effect
                    ' because each line sets a separate property.
                    Case "ka3"
                        uc.Header.Caption = k3_bez & " €"
                        uc.Header.ToolTipText = "Zuschlagsfaktor: " & bf3

                        If k3_bez = "" Then
                            ' With k3_bez empty the header still gets the caption " €" and the
                            ' factor tooltip. Only the width changes, so the column stays in the
                            ' positioning list and keeps position 7.
                            uc.Width = 0
                        Else
                            uc.Width = 60
                        End If

                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False

                        uc.TabStop = True
                        uc.Level = 0

                    Case "ka4"

                        uc.Header.Caption = k4_bez & " €"
                        uc.Header.ToolTipText = "Zuschlagsfaktor: " & bf4

                        If k4_bez = "" Then
                            uc.Width = 0
                        Else
                            uc.Width = 60
                        End If


                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right

                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.TabStop = True
                        uc.Level = 0

                    Case "ka5"
                        uc.Header.Caption = k5_bez & " €"
                        If k5_bez = "" Then
                            uc.Width = 0
                        Else
                            uc.Width = 60
                        End If

                        uc.Header.Appearance.TextHAlign = HAlign.Center

                        uc.Header.ToolTipText = "Zuschlagsfaktor: " & bf5

                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.TabStop = True
                        uc.Level = 0
                    Case "ka6"
                        uc.Header.Caption = k6_bez & " €"
                        uc.Header.ToolTipText = "Zuschlagsfaktor: " & bf6
                        If k6_bez = "" Then
                            uc.Width = 0
                        Else
                            uc.Width = 60
                        End If
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.TabStop = True
                        uc.Level = 0


                    Case "ka7"
                        uc.Header.Caption = k7_bez & " €"
                        If k7_bez = "" Then
                            uc.Width = 0
                        Else
                            uc.Width = 60
                        End If
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.Header.ToolTipText = "Zuschlagsfaktor: " & bf7
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.TabStop = True
                        uc.Level = 0

                    Case "ka8"
                        uc.Header.Caption = k8_bez & " €"
                        uc.Header.ToolTipText = "Zuschlagsfaktor: " & bf8
                        If k8_bez = "" Then
                            uc.Width = 0
                        Else
                            uc.Width = 60
                        End If
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.TabStop = True
                        uc.Level = 0


                    Case "ka9"
                        uc.Header.Caption = k9_bez & " €"
                        uc.Header.ToolTipText = "Zuschlagsfaktor: " & bf9
                        If k9_bez = "" Then
                            uc.Width = 0
                        Else
                            uc.Width = 60
                        End If
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.TabStop = True
                        uc.Level = 0

                    ' RAF and RAL are set up identically in both views. Only their place differs:
                    ' here they follow KA9 at positions 14 and 15, while in the other view they
                    ' follow EIN at positions 6 and 7.
                    Case "raf"

                        uc.Header.Caption = "x Faktor"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 100
                        uc.Header.Appearance.TextHAlign = HAlign.Left
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Left
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.TabStop = True
                    Case "ral"

                        uc.Header.Caption = "/ Leistung"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 100
                        uc.Header.Appearance.TextHAlign = HAlign.Left
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Left
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.TabStop = True

                    ' EP_ is the only column in this view that sets CellMultiLine on itself.
                    Case "ep_"

                        uc.Header.Caption = "EP €"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 70

                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.CellMultiLine = DefaultableBoolean.False
                        uc.TabStop = True

                    ' In this view GP_ is bold for Ü, S, P, Q and G rows. That is more type codes
                    ' than any other column, since BEZ is bold for four of them and EP_ for two.
                    Case "gp_"

                        uc.Header.Caption = "GP €"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 90
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.TabStop = True

                    ' KOM sits last in both views and is the only column set to AllowEdit, so it
                    ' is the one place where a user can type into this grid.
                    Case "kom"

                        uc.Header.Caption = "Kommentar"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        ' At 150, KOM is the second widest column after BEZ in both views. In the
                        ' other view that is 150 of 1310, about 11 percent of the grid width.
                        uc.Width = 150
                        uc.Header.Appearance.TextHAlign = HAlign.Left
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Left
                        ' KOM is the one editable column. TabStop False keeps Tab from landing on
                        ' it.
                        uc.CellActivation = Activation.AllowEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False

                        uc.Level = 0
                        uc.TabStop = False

                    ' Any column without a Case of its own is hidden and left out of the column
                    ' chooser. A new data column stays invisible until it gets a Case here, a line
                    ' in the positioning list and, if it should be coloured, entries in the row
                    ' loops.
                    Case Else
                        ' TYP falls through to here in both views, so it is hidden, yet the row
                        ' loops still read its value through row.Cells("TYP"). In this view KA_,
                        ' EIN, KOS and ZFA are hidden this way as well.
                        uc.Hidden = True
                        uc.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select

            Next

            ' Any exception swallowed here stops the positioning at the failing column. Columns
            ' before it keep their new positions, the rest keep whatever order the grid already
            ' had, and no message is shown.
            Try

                Dim u As Integer = 0
                ' Positions count up from 0 in the order listed: DOZ 0, LVM 1, DIM 2, BEZ 3, STD
                ' 4, KA1 to KA9 5 to 13, RAF 14, RAL 15, EP_ 16, GP_ 17, KOM 18. To insert a
                ' column, put its line where it belongs; the ones after it shift by one.
                e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = u : u = u + 1
                ' Only the 19 columns shown in this view are positioned. Hidden ones such as TYP
                ' keep whatever position they had, which matters only if one of them is later made
                ' visible.
                e.Layout.Bands(0).Columns("LVM").Header.VisiblePosition = u : u = u + 1
                e.Layout.Bands(0).Columns("DIM").Header.VisiblePosition = u : u = u + 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = u : u = u + 1
                e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = u : u = u + 1
                e.Layout.Bands(0).Columns("KA1").Header.VisiblePosition = u : u = u + 1

                e.Layout.Bands(0).Columns("KA2").Header.VisiblePosition = u : u = u + 1
                e.Layout.Bands(0).Columns("KA3").Header.VisiblePosition = u : u = u + 1
                e.Layout.Bands(0).Columns("KA4").Header.VisiblePosition = u : u = u + 1
                e.Layout.Bands(0).Columns("KA5").Header.VisiblePosition = u : u = u + 1
                e.Layout.Bands(0).Columns("KA6").Header.VisiblePosition = u : u = u + 1
                e.Layout.Bands(0).Columns("KA7").Header.VisiblePosition = u : u = u + 1
                e.Layout.Bands(0).Columns("KA8").Header.VisiblePosition = u : u = u + 1
                e.Layout.Bands(0).Columns("KA9").Header.VisiblePosition = u : u = u + 1

                e.Layout.Bands(0).Columns("RAF").Header.VisiblePosition = u : u = u + 1
                e.Layout.Bands(0).Columns("RAL").Header.VisiblePosition = u : u = u + 1
                e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = u : u = u + 1
                e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = u : u = u + 1
                ' After KOM, u is 19 and is not read again.
                e.Layout.Bands(0).Columns("KOM").Header.VisiblePosition = u : u = u + 1


            Catch ex As Exception

            End Try


            ' Colours are set per cell from the TYP value of each row. Only rows present at this
            ' point are coloured; rows added later get no colour from this loop. Type codes
            ' without a branch keep the default look.
            For Each row As UltraWinGrid.UltraGridRow In DRANZ.Rows

                ' Z rows are coloured only in the tsm_TLANZ view.
                If iBSStr(row.Cells("TYP").Value) = "Z" Then
                    ' Each branch below writes a fore and back colour to the same 19 cells, one
                    ' pair per shown column, so a column added to this view needs a pair in every
                    ' branch. The row loop is outside the Try above, so a key missing from the
                    ' data source raises here.
                    row.Cells("DOZ").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("DOZ").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("LVM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("LVM").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("DIM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("DIM").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("BEZ").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("BEZ").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("STD").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("STD").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA1").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA1").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA2").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA2").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA3").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA3").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA4").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA4").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA5").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA5").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA6").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA6").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA7").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA7").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA8").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA8").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA9").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA9").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("RAF").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("RAF").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("RAL").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("RAL").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("EP_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("EP_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("GP_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("GP_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KOM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KOM").Appearance.BackColor = FARBE_WIF_H

                    ' Font flags are only ever set to True in these loops. Nothing here resets
                    ' Bold or Italic.
                    row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True

                ElseIf iBSStr(row.Cells("TYP").Value) = "Ü" Then 'Kopftext
                    ' Ü rows use the same colours as Z, S and G rows. They differ only in which
                    ' cells are bold.
                    row.Cells("DOZ").Appearance.ForeColor = FARBE_WIF_V
                    ' The Ü in the TYP comparison above is a non-ASCII character. The file must be
                    ' saved in an encoding that keeps it, or this branch can no longer match.
                    row.Cells("DOZ").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("LVM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("LVM").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("DIM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("DIM").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("BEZ").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("BEZ").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("STD").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("STD").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA1").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA1").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA2").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA2").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA3").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA3").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA4").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA4").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA5").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA5").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA6").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA6").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA7").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA7").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA8").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA8").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA9").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA9").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("RAF").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("RAF").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("RAL").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("RAL").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("EP_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("EP_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("GP_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("GP_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KOM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KOM").Appearance.BackColor = FARBE_WIF_H

                    ' Ü rows bold DOZ, GP_ and BEZ, the same three cells as S rows in this view,
                    ' while Z rows bold BEZ alone.
                    row.Cells("DOZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True
                    row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True


                ElseIf iBSStr(row.Cells("TYP").Value) = "S" Then
                    ' S rows are styled exactly like Ü rows in this view. Since a row has only one
                    ' TYP value, the order of these two branches does not change the result.
                    row.Cells("DOZ").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("DOZ").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("LVM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("LVM").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("DIM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("DIM").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("BEZ").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("BEZ").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("STD").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("STD").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA1").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA1").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA2").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA2").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA3").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA3").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA4").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA4").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA5").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA5").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA6").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA6").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA7").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA7").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA8").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA8").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA9").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA9").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("RAF").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("RAF").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("RAL").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("RAL").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("EP_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("EP_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("GP_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("GP_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KOM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KOM").Appearance.BackColor = FARBE_WIF_H

                    row.Cells("DOZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True
                    row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True

                ElseIf iBSStr(row.Cells("TYP").Value) = "P" Or iBSStr(row.Cells("TYP").Value) = "Q" Then

                    ' P and Q rows are coloured and styled the same way.
                    row.Cells("DOZ").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("DOZ").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("LVM").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("LVM").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("DIM").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("DIM").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("BEZ").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("BEZ").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("STD").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("STD").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("KA1").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("KA1").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("KA2").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("KA2").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("KA3").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("KA3").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("KA4").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("KA4").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("KA5").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("KA5").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("KA6").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("KA6").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("KA7").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("KA7").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("KA8").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("KA8").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("KA9").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("KA9").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("RAF").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("RAF").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("RAL").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("RAL").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("EP_").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("EP_").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("GP_").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("GP_").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("KOM").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("KOM").Appearance.BackColor = POANZ_FARBE_H2

                    ' EP_ is bold only for P and Q rows in both views; no other type code touches
                    ' its font.
                    row.Cells("EP_").Appearance.FontData.Bold = DefaultableBoolean.True
                    row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True

                ElseIf iBSStr(row.Cells("TYP").Value) = "T" Then
                    ' T rows use the third position colour pair; RAF and RAL are shown in italics.
                    row.Cells("DOZ").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("DOZ").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("LVM").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("LVM").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("DIM").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("DIM").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("BEZ").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("BEZ").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("STD").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("STD").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("KA1").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("KA1").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("KA2").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("KA2").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("KA3").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("KA3").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("KA4").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("KA4").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("KA5").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("KA5").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("KA6").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("KA6").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("KA7").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("KA7").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("KA8").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("KA8").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("KA9").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("KA9").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("RAF").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("RAF").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("RAL").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("RAL").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("EP_").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("EP_").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("GP_").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("GP_").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("KOM").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("KOM").Appearance.BackColor = POANZ_FARBE_H3

                    ' In this view only RAF and RAL are ever set italic, and only for T, E, V and
                    ' N rows.
                    row.Cells("RAF").Appearance.FontData.Italic = DefaultableBoolean.True
                    row.Cells("RAL").Appearance.FontData.Italic = DefaultableBoolean.True

                    ' T rows use a fixed 8 points for BEZ, whatever font size the menu selects.
                    row.Cells("BEZ").Appearance.FontData.SizeInPoints = 8

                ElseIf iBSStr(row.Cells("TYP").Value) = "E" Then
                    ' E rows and V or N rows share the TLANZ colour pair and the italic RAF and
                    ' RAL.
                    row.Cells("DOZ").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("DOZ").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("LVM").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("LVM").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("DIM").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("DIM").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("BEZ").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("BEZ").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("STD").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("STD").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA1").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA1").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA2").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA2").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA3").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA3").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA4").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA4").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA5").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA5").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA6").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA6").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA7").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA7").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA8").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA8").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA9").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA9").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("RAF").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("RAF").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("RAL").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("RAL").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("EP_").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("EP_").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("GP_").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("GP_").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KOM").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KOM").Appearance.BackColor = TLANZ_FARBE_H


                    row.Cells("RAF").Appearance.FontData.Italic = DefaultableBoolean.True
                    row.Cells("RAL").Appearance.FontData.Italic = DefaultableBoolean.True

                ElseIf iBSStr(row.Cells("TYP").Value) = "G" Then

                    ' G rows share the FARBE_WIF colours with Z, Ü and S rows. In this view these
                    ' four type codes therefore look alike in colour and differ only in font size
                    ' and weight.
                    row.Cells("DOZ").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("DOZ").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("LVM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("LVM").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("DIM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("DIM").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("BEZ").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("BEZ").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("STD").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("STD").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA1").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA1").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA2").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA2").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA3").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA3").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA4").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA4").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA5").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA5").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA6").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA6").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA7").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA7").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA8").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA8").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA9").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA9").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("RAF").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("RAF").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("RAL").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("RAL").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("EP_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("EP_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("GP_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("GP_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KOM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KOM").Appearance.BackColor = FARBE_WIF_H

                    ' G rows use a fixed 11 points for BEZ, whatever font size the menu selects.
                    row.Cells("BEZ").Appearance.FontData.SizeInPoints = 11
                    ' BEZ on G rows stays at 11 points whatever the menu selects. With tsm_12
                    ' checked, for example, G rows show BEZ at 11 while all other rows use 12.
                    row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True
                    row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True

                ElseIf iBSStr(row.Cells("TYP").Value) = "V" Or iBSStr(row.Cells("TYP").Value) = "N" Then
                    ' V and N rows are styled exactly like E rows.
                    row.Cells("DOZ").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("DOZ").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("LVM").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("LVM").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("DIM").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("DIM").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("BEZ").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("BEZ").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("STD").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("STD").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA1").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA1").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA2").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA2").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA3").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA3").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA4").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA4").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA5").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA5").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA6").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA6").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA7").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA7").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA8").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA8").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA9").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA9").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("RAF").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("RAF").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("RAL").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("RAL").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("EP_").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("EP_").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("GP_").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("GP_").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KOM").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KOM").Appearance.BackColor = TLANZ_FARBE_H

                    row.Cells("RAF").Appearance.FontData.Italic = DefaultableBoolean.True
                    row.Cells("RAL").Appearance.FontData.Italic = DefaultableBoolean.True


                Else

                End If

            Next


        Else

            ' The widths in this view add up to 1310 and do not depend on the cost-type names,
            ' because no column here collapses to 0.
            For Each uc As UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                ' As in the other view, Disabled is the default and KOM is the only column set to
                ' AllowEdit.
                uc.CellActivation = Activation.Disabled
                uc.Group = e.Layout.Bands(0).Groups("T1")


                ' The key is lowered before matching; Case labels must stay lower case.
                Select Case uc.Key.ToLower
                    ' DOZ, LVM and DIM are set up exactly as in the tsm_TLANZ view, including
                    ' their Disabled activation and their first three positions.
                    Case "doz"
                        uc.Header.Caption = "OZ"
                        uc.Width = 100
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Left
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.TabStop = True
                        uc.Level = 0

                    Case "lvm"

                        ' Same caption rule as in the other view: FA before VA, otherwise LV.
                        If tsm_MH_FA.Checked Then
                            uc.Header.Caption = "FA Menge"
                        ElseIf tsm_MH_VA.Checked Then
                            uc.Header.Caption = "VA Menge"
                        Else
                            uc.Header.Caption = "LV Menge"
                        End If

                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 90
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.TabStop = True
                        uc.Level = 0


                    Case "dim"
                        uc.Header.Caption = "ME"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 50
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Left
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.TabStop = True
                        uc.Level = 0

                    Case "bez"
                        ' This view captions BEZ as Leistungsbeschreibung; the tsm_TLANZ view uses
                        ' Kurztext.
                        uc.Header.Caption = "Leistungsbeschreibung"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 200
                        uc.Header.Appearance.TextHAlign = HAlign.Left
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Left
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.TabStop = True
                        uc.Level = 0

                    ' KA_ exists only in this view, where it sits right after BEZ at position 4.
                    ' In the tsm_TLANZ view it is hidden by Case Else.
                    Case "ka_"

                        uc.Header.Caption = "Kostenart"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 80
                        uc.Header.Appearance.TextHAlign = HAlign.Left
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Left
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.TabStop = True

                    ' EIN, STD, KOS, ZFA and EP_ all have width 70 here, so these five numeric
                    ' columns take equal shares of the grid.
                    Case "ein"

                        uc.Header.Caption = "Eingabe"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 70
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.CellMultiLine = DefaultableBoolean.False
                        uc.TabStop = True

                    Case "raf"
                        uc.Header.Caption = "x Faktor"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 100
                        uc.Header.Appearance.TextHAlign = HAlign.Left
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Left
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.TabStop = True

                    Case "ral"
                        uc.Header.Caption = "/ Leistung"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 100
                        uc.Header.Appearance.TextHAlign = HAlign.Left
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Left
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.TabStop = True


                    Case "std"
                        ' In this view the hours header is a plain "h", not built from k1_bez.
                        uc.Header.Caption = "h"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 70
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.CellMultiLine = DefaultableBoolean.False
                        uc.TabStop = True

                    ' KOS is captioned with the currency sign alone. The tsm_TLANZ view puts the
                    ' currency sign on each of KA1 to KA9 instead.
                    Case "kos"
                        uc.Header.Caption = "€"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 70
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.CellMultiLine = DefaultableBoolean.False
                        uc.TabStop = True

                    Case "zfa"
                        uc.Header.Caption = "Zuschlag"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 70
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.CellMultiLine = DefaultableBoolean.False
                        uc.TabStop = True

                    Case "ep_"

                        uc.Header.Caption = "EP €"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 70

                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.CellMultiLine = DefaultableBoolean.False

                        uc.TabStop = True

                    Case "gp_"
                        uc.Header.Caption = "GP €"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 90
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Right
                        uc.CellActivation = Activation.NoEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.TabStop = True

                    Case "kom"

                        uc.Header.Caption = "Kommentar"
                        uc.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        uc.Width = 150
                        uc.Header.Appearance.TextHAlign = HAlign.Left
                        uc.Header.Appearance.BackColor = HeaderFarbe
                        uc.CellAppearance.TextHAlign = HAlign.Left
                        ' KOM is the one editable column in this view too, and it is skipped by
                        ' Tab.
                        uc.CellActivation = Activation.AllowEdit
                        uc.AllowRowFiltering = DefaultableBoolean.False

                        uc.Level = 0
                        uc.TabStop = False

                    ' Same rule as in the other view: any column not named above is hidden and
                    ' left out of the column chooser.
                    Case Else
                        ' In this view KA1 to KA9 fall through to here. k1_bez to k9_bez, bf2 to
                        ' bf9 and mlb therefore have no effect on what this view shows.
                        uc.Hidden = True
                        uc.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next

            ' There is no Try here, unlike the positioning in the tsm_TLANZ view. A missing key
            ' raises out of InitializeLayout, so the flag and the Show call below are never
            ' reached.
            Dim u As Integer = 0

            ' Positions run 0 to 13 in the listed order: DOZ 0 through KOM 13.
            e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = u : u = u + 1
            e.Layout.Bands(0).Columns("LVM").Header.VisiblePosition = u : u = u + 1
            e.Layout.Bands(0).Columns("DIM").Header.VisiblePosition = u : u = u + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = u : u = u + 1
            ' STD comes after RAL here, at position 8 near the end. In the tsm_TLANZ view it sits
            ' right after BEZ at position 4.
            e.Layout.Bands(0).Columns("KA_").Header.VisiblePosition = u : u = u + 1
            e.Layout.Bands(0).Columns("EIN").Header.VisiblePosition = u : u = u + 1
            e.Layout.Bands(0).Columns("RAF").Header.VisiblePosition = u : u = u + 1
            e.Layout.Bands(0).Columns("RAL").Header.VisiblePosition = u : u = u + 1
            e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = u : u = u + 1
            e.Layout.Bands(0).Columns("KOS").Header.VisiblePosition = u : u = u + 1
            e.Layout.Bands(0).Columns("ZFA").Header.VisiblePosition = u : u = u + 1
            e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = u : u = u + 1
            e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = u : u = u + 1
            ' After KOM, u is 14 and is not used further.
            e.Layout.Bands(0).Columns("KOM").Header.VisiblePosition = u : u = u + 1

            ' Same colouring as in the other view, except there is no Z branch here. Z rows keep
            ' the default look in this view.
            For Each row As UltraWinGrid.UltraGridRow In DRANZ.Rows

                ' Each branch here colours 14 cells, one pair per column shown in this view, so a
                ' column added to this view needs a pair in every branch.
                If iBSStr(row.Cells("TYP").Value) = "Ü" Then
                    row.Cells("DOZ").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("DOZ").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("LVM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("LVM").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("DIM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("DIM").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("BEZ").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("BEZ").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("EIN").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("EIN").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("RAF").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("RAF").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("RAL").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("RAL").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("STD").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("STD").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KOS").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KOS").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("ZFA").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("ZFA").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("EP_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("EP_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("GP_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("GP_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KOM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KOM").Appearance.BackColor = FARBE_WIF_H

                    row.Cells("DOZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True
                    row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                ElseIf iBSStr(row.Cells("TYP").Value) = "S" Then

                    row.Cells("DOZ").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("DOZ").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("LVM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("LVM").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("DIM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("DIM").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("BEZ").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("BEZ").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("EIN").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("EIN").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("RAF").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("RAF").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("RAL").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("RAL").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("STD").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("STD").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KOS").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KOS").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("ZFA").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("ZFA").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("EP_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("EP_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("GP_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("GP_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KOM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KOM").Appearance.BackColor = FARBE_WIF_H

                    ' S rows bold four cells here, DOZ, STD, GP_ and BEZ, one more than Ü rows.
                    row.Cells("DOZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    ' In this view S rows also show STD in bold. The tsm_TLANZ view leaves it
                    ' normal.
                    row.Cells("STD").Appearance.FontData.Bold = DefaultableBoolean.True
                    row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True
                    row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True

                ElseIf iBSStr(row.Cells("TYP").Value) = "P" Or iBSStr(row.Cells("TYP").Value) = "Q" Then
                    ' P and Q rows are treated the same way here as well.
                    row.Cells("DOZ").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("DOZ").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("LVM").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("LVM").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("DIM").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("DIM").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("BEZ").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("BEZ").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("KA_").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("KA_").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("EIN").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("EIN").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("RAF").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("RAF").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("RAL").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("RAL").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("STD").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("STD").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("KOS").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("KOS").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("ZFA").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("ZFA").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("EP_").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("EP_").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("GP_").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("GP_").Appearance.BackColor = POANZ_FARBE_H2
                    row.Cells("KOM").Appearance.ForeColor = POANZ_FARBE_V2
                    row.Cells("KOM").Appearance.BackColor = POANZ_FARBE_H2

                    row.Cells("EP_").Appearance.FontData.Bold = DefaultableBoolean.True
                    row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True

                ElseIf iBSStr(row.Cells("TYP").Value) = "T" Then
                    ' T rows additionally show EIN in italics, a column that only exists in this
                    ' view.
                    row.Cells("DOZ").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("DOZ").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("LVM").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("LVM").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("DIM").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("DIM").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("BEZ").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("BEZ").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("KA_").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("KA_").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("EIN").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("EIN").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("RAF").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("RAF").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("RAL").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("RAL").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("STD").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("STD").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("KOS").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("KOS").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("ZFA").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("ZFA").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("EP_").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("EP_").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("GP_").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("GP_").Appearance.BackColor = POANZ_FARBE_H3
                    row.Cells("KOM").Appearance.ForeColor = POANZ_FARBE_V3
                    row.Cells("KOM").Appearance.BackColor = POANZ_FARBE_H3

                    row.Cells("RAF").Appearance.FontData.Italic = DefaultableBoolean.True
                    row.Cells("RAL").Appearance.FontData.Italic = DefaultableBoolean.True

                    ' Unlike the tsm_TLANZ view, T rows here do not force BEZ to 8 points, so BEZ
                    ' follows the font size chosen in the menu.
                    row.Cells("EIN").Appearance.FontData.Italic = DefaultableBoolean.True

                ElseIf iBSStr(row.Cells("TYP").Value) = "E" Then
                    ' E rows get the TLANZ colour pair in this view too, although tsm_TLANZ is not
                    ' checked. The colour choice depends only on the TYP code, not on the view.
                    row.Cells("DOZ").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("DOZ").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("LVM").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("LVM").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("DIM").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("DIM").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("BEZ").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("BEZ").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA_").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA_").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("EIN").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("EIN").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("RAF").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("RAF").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("RAL").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("RAL").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("STD").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("STD").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KOS").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KOS").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("ZFA").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("ZFA").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("EP_").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("EP_").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("GP_").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("GP_").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KOM").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KOM").Appearance.BackColor = TLANZ_FARBE_H

                    row.Cells("RAF").Appearance.FontData.Italic = DefaultableBoolean.True
                    row.Cells("RAL").Appearance.FontData.Italic = DefaultableBoolean.True

                ElseIf iBSStr(row.Cells("TYP").Value) = "G" Then


                    row.Cells("DOZ").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("DOZ").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("LVM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("LVM").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("DIM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("DIM").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("BEZ").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("BEZ").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KA_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KA_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("EIN").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("EIN").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("RAF").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("RAF").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("RAL").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("RAL").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("STD").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("STD").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KOS").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KOS").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("ZFA").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("ZFA").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("EP_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("EP_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("GP_").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("GP_").Appearance.BackColor = FARBE_WIF_H
                    row.Cells("KOM").Appearance.ForeColor = FARBE_WIF_V
                    row.Cells("KOM").Appearance.BackColor = FARBE_WIF_H

                    ' Same fixed 11 points for BEZ on G rows as in the other view.
                    row.Cells("BEZ").Appearance.FontData.SizeInPoints = 11
                    ' G rows also show STD in bold in this view only.
                    row.Cells("STD").Appearance.FontData.Bold = DefaultableBoolean.True
                    ' G rows bold STD, GP_ and BEZ here, against only GP_ and BEZ in the tsm_TLANZ
                    ' view.
                    row.Cells("GP_").Appearance.FontData.Bold = DefaultableBoolean.True
                    row.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True

                ElseIf iBSStr(row.Cells("TYP").Value) = "V" Or iBSStr(row.Cells("TYP").Value) = "N" Then


                    ' VB's Or evaluates both sides, so TYP is read twice for this test. For a V
                    ' row the chain in this view calls iBSStr nine times in all before the branch
                    ' runs.
                    row.Cells("DOZ").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("DOZ").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("LVM").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("LVM").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("DIM").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("DIM").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("BEZ").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("BEZ").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KA_").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KA_").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("EIN").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("EIN").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("RAF").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("RAF").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("RAL").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("RAL").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("STD").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("STD").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KOS").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KOS").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("ZFA").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("ZFA").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("EP_").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("EP_").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("GP_").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("GP_").Appearance.BackColor = TLANZ_FARBE_H
                    row.Cells("KOM").Appearance.ForeColor = TLANZ_FARBE_V
                    row.Cells("KOM").Appearance.BackColor = TLANZ_FARBE_H

                    row.Cells("RAF").Appearance.FontData.Italic = DefaultableBoolean.True
                    row.Cells("RAL").Appearance.FontData.Italic = DefaultableBoolean.True


                Else

                End If

            Next

        End If


        ' Runs after every width, caption, position and hidden flag set above, so whatever it
        ' applies takes precedence over them.
        If DRANZ.iBSLayoutVerwalten Then DRANZ.iBSLayoutLaden()

        ' Runs after all captions above have been set.
        iBSTranslateGrid(DRANZ)
        ' The grid is shown only after layout, saved settings and translation have been applied.
        DRANZ.Show()
        ' Refresh paints the finished grid at once. nichts_machen is still True while it runs and
        ' is cleared only after it returns.
        Me.Refresh()

        ' This is the only place the flag is cleared. Any early Return added above must clear it
        ' too.
        nichts_machen = False


    End Sub

End Class
