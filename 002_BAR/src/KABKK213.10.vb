' Builds the display layout of the OZANZ position grid when the grid raises InitializeLayout, then
' makes the grid visible. The handler first sets grid-wide looks. It then walks the columns of
' band 0 to give known keys captions, widths, formats and edit rights, fixes their visible order,
' and adds footer totals when tsm_SUM is checked. After that it colours the active row in zebra
' mode, locks the cost cells of rows whose TANZ is above 1, loads a saved layout if
' iBSLayoutVerwalten is set, and translates the grid. It reads form state such as ZEBRA_EIN, the
' tsm_ menu items, k1_bez to k9_bez, HITS and ozanz_zh, so these must hold their values before the
' layout is initialized.
Imports CYLARIA.ENTW
Imports BAR_Global
Imports GL
Imports System.Data.SqlClient

Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "OZANZ-Funktionen"
    ''' <summary>
    ''' Handles OZANZ.InitializeLayout in fixed phases. Grid-wide settings, the column loop, the
    ''' visible order and the summaries share one Try. After it come the active-row colours, the
    ''' per-row locks, the saved layout, the translation and Show. A failure inside the first Try
    ''' leaves the method early, so none of the later phases run for that pass.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        ' nichts_machen stays True while the layout is built and is reset at the end of this
        ' method or when the layout setup fails.
        nichts_machen = True
        ' The status text is set before the layout work so it can be seen while the grid is built,
        ' and nothing in this method clears it again.
        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        ' Refresh paints the status text before the layout work starts.
        Me.Refresh()

        ' ZEBRA_EIN picks the colour scheme. With it, the colours come from iBSuGrid_InitFarben.
        ' Without it, the grid gets solid cell borders and the per-column TLANZ colours set in the
        ' loop below.
        If ZEBRA_EIN Then
            ' In zebra mode the solid borders, the middle alignment and the per-column TLANZ
            ' colours are skipped. The active-row colours are added later, after the column setup
            ' has finished.
            iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' These three settings go on OZANZ's own layout before the Try, so they stay in effect
            ' even when the column setup below fails.
            OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        ' Everything up to the end of the summary setup shares this Try. An exception anywhere in
        ' it, such as a column key missing from the data, resets nichts_machen and leaves the
        ' method. That skips the active-row colours, the TANZ row locks, the saved layout, the
        ' translation and OZANZ.Show.
        Try
            ' All column settings below apply to band 0 only.
            Dim ug_band_pos As UltraGridBand = e.Layout.Bands(0)
            ' A single level and Level 0 on every shown column keep all columns on one line within
            ' group T1.
            ug_band_pos.LevelCount = 1
            ' Clearing the groups before adding T1 means the Groups("T1") lookup in the column
            ' loop finds the group made here, also when the band still carries groups from an
            ' earlier layout pass.
            ug_band_pos.Groups.Clear()
            ' The group only ties the columns together, and its header is not shown.
            ug_band_pos.GroupHeadersVisible = False
            ug_band_pos.Groups.Add("T1")
            ' With ExternalSortSingle the grid shows the sort indicator on a header click but does
            ' not reorder the rows itself, and it sorts by one column at a time.
            ug_band_pos.Override.HeaderClickAction = HeaderClickAction.ExternalSortSingle
            ' With the group-by box hidden, rows cannot be grouped by dragging a column header
            ' into it.
            e.Layout.GroupByBox.Hidden = True
            ' With ResizeAllColumns the grid fits the visible columns into its width, so the
            ' widths set in the loop are adjusted to fill the grid. With all nine KA columns
            ' named, those widths add up to 1290. Each empty name from k2_bez to k9_bez takes 70
            ' off that sum.
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

            ' Empty rows fill the space below the last position.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBarLook.Appearance.BorderColor = Color.AliceBlue

            'Zeilennummern 
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
            ' The selector header shows the docs_32 image from the project resources, and the
            ' selectors get a silver background below.
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32



            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' Only one row can be selected at a time.
            e.Layout.Override.MaxSelectedRows = 1

            ' ShowInkButton is set to Always here and again near the end of the method. The second
            ' setting is only reached when this Try finishes without an exception.
            e.Layout.Override.ShowInkButton = ShowInkButton.Always

            ' The right side is the form's own ActiveCellBorderThickness value, which also sets
            ' the selection overlay border below. The active cell frame and the selection frame
            ' therefore share both thickness and DarkBlue colour.
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

            ' The selection overlay draws selected cells in the system highlight colour with a
            ' DarkBlue frame, over whatever zebra or TLANZ colours the cells have.
            OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            ' Hot tracking gives the cell under the mouse DarkBlue text on a LightBlue background.
            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' The same row height also decides below whether Kurztext wraps.
            OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

            ' The first checked font-size entry wins. With none of tsm_09 to tsm_12 checked, the
            ' cells use 8 points.
            If tsm_09.Checked Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            Dim anz_col As Integer = 0
            ' Every column first gets ActivateOnly and joins group T1, and the Select then
            ' overrides this per key. Any key not listed is hidden and removed from the column
            ' chooser, so a new data column stays invisible until it gets its own Case.
            For Each col_sort As UltraGridColumn In ug_band_pos.Columns
                anz_col = anz_col + 1
                ' ActivateOnly lets a cell be activated but not edited. It remains the setting for
                ' keys whose Case does not change CellActivation, such as DIMA and KURZ.
                col_sort.CellActivation = Activation.ActivateOnly
                ' Hidden columns join T1 as well, because this runs before the Select decides
                ' which keys stay visible.
                col_sort.Group = ug_band_pos.Groups("T1")
                ' Keys are compared in lower case, so the match does not depend on the letter case
                ' the data source uses for column names.
                Select Case col_sort.Key.ToLower
                    Case "droz"
                        ' The OZ caption carries HITS, so HITS = 42 gives "OZ [42]".
                        col_sort.Header.Caption = "OZ [" & HITS & "]"
                        col_sort.Width = 100
                        col_sort.Header.Appearance.TextHAlign = HAlign.Center
                        ' HeaderFarbe is the header background for every column the Select keeps
                        ' visible, so one value colours the whole header row.
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Left
                        col_sort.CellActivation = Activation.ActivateOnly
                        ' The TLANZ colours are only applied when zebra mode is off. In zebra mode
                        ' these cells keep the colours from the zebra setup above.
                        If ZEBRA_EIN = False Then
                            col_sort.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_sort.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        ' DROZ, LVME, DIMA and KURZ get no row filter and are taken out of the Tab
                        ' order. Among the shown columns, only the KA columns keep their default
                        ' TabStop.
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        col_sort.TabStop = False
                        col_sort.Level = 0

                    Case "lvme"

                        col_sort.Header.Caption = "LV"
                        col_sort.Width = 80
                        col_sort.Header.Appearance.TextHAlign = HAlign.Center
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Right
                        ' LVME is Disabled rather than ActivateOnly, so its cells cannot even be
                        ' activated, unlike the DROZ cells next to it.
                        col_sort.CellActivation = Activation.Disabled
                        If ZEBRA_EIN = False Then
                            col_sort.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_sort.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        col_sort.TabStop = False
                        col_sort.Level = 0

                    ' DIMA sets no CellActivation, so it keeps the ActivateOnly given at the top
                    ' of the loop.
                    Case "dima"
                        col_sort.Header.Caption = "ME"
                        col_sort.Width = 50
                        col_sort.Header.Appearance.TextHAlign = HAlign.Center
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            col_sort.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_sort.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        col_sort.TabStop = False
                        col_sort.Level = 0
                    Case "kurz"
                        col_sort.Header.Caption = "Kurztext"
                        col_sort.Width = 190
                        col_sort.Header.Appearance.TextHAlign = HAlign.Left
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Left
                        ' Kurztext wraps only when the row height from ozanz_zh exceeds 30. For
                        ' example, ozanz_zh = 31 turns wrapping on and 30 leaves it off.
                        If ozanz_zh > 30 Then
                            col_sort.CellMultiLine = DefaultableBoolean.True
                        Else
                            col_sort.CellMultiLine = DefaultableBoolean.False
                        End If
                        If ZEBRA_EIN = False Then
                            col_sort.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_sort.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        col_sort.TabStop = False
                        col_sort.Level = 0

                    Case "ka01"
                        ' The caption set here is replaced in both branches of the tsm_SP1 check
                        ' below, so the final header depends only on that menu item and k1_bez.
                        ' For example, k1_bez = "Std" gives "Std h", or "xxxx" when tsm_SP1 is
                        ' checked.
                        col_sort.Header.Caption = k1_bez & " h"
                        col_sort.Width = 70
                        col_sort.Header.Appearance.TextHAlign = HAlign.Center
                        ' KA01 to KA08 carry the same toggle tooltip. This handler does not react
                        ' to header clicks itself; it only reads the tsm_SPn items to set the
                        ' locked state.
                        col_sort.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Right
                        ' Hours use four decimals. The mask takes a sign, up to nine integer
                        ' digits and four decimals (at most 999,999,999.9999), and N4 shows 7.5 as
                        ' 7.5000.
                        col_sort.Format = "N4"
                        col_sort.MaskInput = "-nnn,nnn,nnn.nnnn"
                        ' A checked tsm_SP1 makes the column read-only and replaces the caption
                        ' with "xxxx". Unchecked, the column is editable and the caption is
                        ' rebuilt from k1_bez, so the header follows the current menu state.
                        If tsm_SP1.Checked Then
                            ' NoEdit still lets the cell be activated but not changed, so a locked
                            ' cost column can take focus. Disabled, as on EP, GP and TL, blocks
                            ' activation as well.
                            col_sort.CellActivation = Activation.NoEdit
                            col_sort.Header.Caption = "xxxx"
                        Else
                            col_sort.CellActivation = Activation.AllowEdit
                            col_sort.Header.Caption = k1_bez & " h"
                        End If
                        If ZEBRA_EIN = False Then
                            col_sort.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_sort.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        ' KA01 sets no TabStop, so it stays in the Tab order with the other KA
                        ' columns. Because it sits at visible position 4, after four columns
                        ' without tab stops, it is the first Tab stop among the shown columns.
                        col_sort.Level = 0

                    Case "ka02"
                        col_sort.Header.Caption = k2_bez & " €"
                        ' An empty k2_bez shrinks the column to width 0 instead of hiding it, so
                        ' it keeps its place in the visible order and its summary. KA03 to KA09
                        ' follow the same rule, while KA01 always keeps width 70.
                        If k2_bez = "" Then
                            col_sort.Width = 0
                        Else
                            col_sort.Width = 70
                        End If
                        col_sort.Header.Appearance.TextHAlign = HAlign.Center
                        col_sort.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Right
                        ' Cost columns take and show two decimals, at most 999,999,999.99 with a
                        ' sign.
                        col_sort.Format = "N2"
                        col_sort.MaskInput = "-nnn,nnn,nnn.nn"
                        ' Each of KA02 to KA09 reads its own item, tsm_SP2 to tsm_SP9, so locking
                        ' one cost column leaves the others as they are.
                        If tsm_SP2.Checked Then
                            col_sort.CellActivation = Activation.NoEdit
                            col_sort.Header.Caption = "xxxx"
                        Else
                            col_sort.CellActivation = Activation.AllowEdit
                            col_sort.Header.Caption = k2_bez & " €"
                        End If
                        If ZEBRA_EIN = False Then
                            col_sort.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_sort.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        col_sort.Level = 0

                    Case "ka03"
                        col_sort.Header.Caption = k3_bez & " €"
                        col_sort.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        ' An empty k3_bez still leaves a caption of " €", the empty name plus the
                        ' unit. At width 0 that caption takes no space.
                        If k3_bez = "" Then
                            col_sort.Width = 0
                        Else
                            col_sort.Width = 70
                        End If
                        col_sort.Header.Appearance.TextHAlign = HAlign.Center
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Right
                        col_sort.Format = "N2"
                        col_sort.MaskInput = "-nnn,nnn,nnn.nn"
                        If tsm_SP3.Checked Then
                            col_sort.CellActivation = Activation.NoEdit
                            col_sort.Header.Caption = "xxxx"
                        Else
                            col_sort.CellActivation = Activation.AllowEdit
                            col_sort.Header.Caption = k3_bez & " €"
                        End If
                        If ZEBRA_EIN = False Then
                            col_sort.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_sort.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        col_sort.Level = 0

                    Case "ka04"
                        col_sort.Header.Caption = k4_bez & " €"
                        col_sort.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        If k4_bez = "" Then
                            col_sort.Width = 0
                        Else
                            col_sort.Width = 70
                        End If
                        col_sort.Header.Appearance.TextHAlign = HAlign.Center
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Right
                        col_sort.Format = "N2"
                        col_sort.MaskInput = "-nnn,nnn,nnn.nn"
                        If tsm_SP4.Checked Then
                            col_sort.CellActivation = Activation.NoEdit
                            col_sort.Header.Caption = "xxxx"
                        Else
                            col_sort.CellActivation = Activation.AllowEdit
                            col_sort.Header.Caption = k4_bez & " €"
                        End If
                        If ZEBRA_EIN = False Then
                            col_sort.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_sort.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        col_sort.Level = 0

                    Case "ka05"
                        col_sort.Header.Caption = k5_bez & " €"
                        If k5_bez = "" Then
                            col_sort.Width = 0
                        Else
                            col_sort.Width = 70
                        End If
                        col_sort.Header.Appearance.TextHAlign = HAlign.Center
                        col_sort.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Right
                        col_sort.Format = "N2"
                        col_sort.MaskInput = "-nnn,nnn,nnn.nn"
                        ' A locked cost column shows "xxxx" in place of its name, so its header no
                        ' longer names the cost type it holds.
                        If tsm_SP5.Checked Then
                            col_sort.CellActivation = Activation.NoEdit
                            col_sort.Header.Caption = "xxxx"
                        Else
                            col_sort.CellActivation = Activation.AllowEdit
                            col_sort.Header.Caption = k5_bez & " €"
                        End If
                        If ZEBRA_EIN = False Then
                            col_sort.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_sort.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        col_sort.Level = 0

                    Case "ka06"
                        col_sort.Header.Caption = k6_bez & " €"
                        col_sort.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        If k6_bez = "" Then
                            col_sort.Width = 0
                        Else
                            col_sort.Width = 70
                        End If
                        col_sort.Header.Appearance.TextHAlign = HAlign.Center
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Right
                        col_sort.Format = "N2"
                        col_sort.MaskInput = "-nnn,nnn,nnn.nn"
                        If tsm_SP6.Checked Then
                            col_sort.CellActivation = Activation.NoEdit
                            col_sort.Header.Caption = "xxxx"
                        Else
                            col_sort.CellActivation = Activation.AllowEdit
                            col_sort.Header.Caption = k6_bez & " €"
                        End If
                        If ZEBRA_EIN = False Then
                            col_sort.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_sort.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        col_sort.Level = 0

                    Case "ka07"
                        col_sort.Header.Caption = k7_bez & " €"
                        If k7_bez = "" Then
                            col_sort.Width = 0
                        Else
                            col_sort.Width = 70
                        End If
                        col_sort.Header.Appearance.TextHAlign = HAlign.Center
                        col_sort.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Right
                        col_sort.Format = "N2"
                        col_sort.MaskInput = "-nnn,nnn,nnn.nn"
                        If tsm_SP7.Checked Then
                            col_sort.CellActivation = Activation.NoEdit
                            col_sort.Header.Caption = "xxxx"
                        Else
                            col_sort.CellActivation = Activation.AllowEdit
                            col_sort.Header.Caption = k7_bez & " €"
                        End If
                        If ZEBRA_EIN = False Then
                            col_sort.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_sort.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        col_sort.Level = 0

                    Case "ka08"

                        col_sort.Header.Caption = k8_bez & " €"
                        col_sort.Header.ToolTipText = "Zum Deaktivieren/Aktivieren der Spalte anklicken"
                        If k8_bez = "" Then
                            col_sort.Width = 0
                        Else
                            col_sort.Width = 70
                        End If
                        col_sort.Header.Appearance.TextHAlign = HAlign.Center
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Right
                        col_sort.Format = "N2"
                        col_sort.MaskInput = "-nnn,nnn,nnn.nn"
                        If tsm_SP8.Checked Then
                            col_sort.CellActivation = Activation.NoEdit
                            col_sort.Header.Caption = "xxxx"
                        Else
                            col_sort.CellActivation = Activation.AllowEdit
                            col_sort.Header.Caption = k8_bez & " €"
                        End If
                        If ZEBRA_EIN = False Then
                            col_sort.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_sort.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        col_sort.Level = 0

                    Case "ka09"
                        ' KA09 is sized, formatted and locked like KA02 to KA08, but it is left
                        ' out of the TANZ row locks further down.
                        col_sort.Header.Caption = k9_bez & " €"
                        ' KA09 has its own tooltip instead of the toggle hint used by KA01 to
                        ' KA08.
                        col_sort.Header.ToolTipText = "zbV Spalte. Entsprechende Kostenart wählen."
                        If k9_bez = "" Then
                            col_sort.Width = 0
                        Else
                            col_sort.Width = 70
                        End If
                        col_sort.Header.Appearance.TextHAlign = HAlign.Center
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Right
                        col_sort.Format = "N2"
                        col_sort.MaskInput = "-nnn,nnn,nnn.nn"
                        If tsm_SP9.Checked Then
                            col_sort.CellActivation = Activation.NoEdit
                            col_sort.Header.Caption = "xxxx"
                        Else
                            col_sort.CellActivation = Activation.AllowEdit
                            col_sort.Header.Caption = k9_bez & " €"
                        End If
                        If ZEBRA_EIN = False Then
                            col_sort.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_sort.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        col_sort.Level = 0


                    Case "ep__"
                        col_sort.Header.Caption = "EP €"
                        col_sort.Width = 100
                        col_sort.Header.Appearance.TextHAlign = HAlign.Center
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Right
                        ' EP and GP use the same two-decimal format and mask as the cost columns.
                        ' Because their cells are Disabled, the mask never takes input here and
                        ' only the N2 display matters.
                        col_sort.Format = "N2"
                        col_sort.MaskInput = "-nnn,nnn,nnn.nn"

                        ' EP, GP and TL cells cannot be activated at all and are skipped by Tab.
                        ' They keep the FARBE_WIF colours whatever ZEBRA_EIN says.
                        col_sort.CellActivation = Activation.Disabled
                        col_sort.CellAppearance.ForeColor = FARBE_WIF_V
                        col_sort.CellAppearance.BackColor = FARBE_WIF_H
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        col_sort.Level = 0
                        col_sort.TabStop = False

                    ' GP__ is the only column outside KA01 to KA09 that gets a footer total below.
                    Case "gp__"
                        col_sort.Header.Caption = "GP €"
                        col_sort.Width = 100
                        col_sort.Header.Appearance.TextHAlign = HAlign.Center
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Right
                        col_sort.Format = "N2"
                        col_sort.MaskInput = "-nnn,nnn,nnn.nn"
                        col_sort.CellActivation = Activation.Disabled
                        col_sort.CellAppearance.ForeColor = FARBE_WIF_V
                        col_sort.CellAppearance.BackColor = FARBE_WIF_H
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        col_sort.Level = 0
                        col_sort.TabStop = False


                    ' TANZ has no Format or mask, so the count shows as stored. Its value decides
                    ' the per-row locks after the layout setup.
                    Case "tanz"
                        col_sort.Header.Caption = "TL"
                        col_sort.Header.ToolTipText = "Anzahl der TL der Position"
                        col_sort.Width = 40
                        col_sort.Header.Appearance.TextHAlign = HAlign.Center
                        col_sort.Header.Appearance.BackColor = HeaderFarbe
                        col_sort.CellAppearance.TextHAlign = HAlign.Right
                        col_sort.CellActivation = Activation.Disabled
                        col_sort.CellAppearance.ForeColor = FARBE_WIF_V
                        col_sort.CellAppearance.BackColor = FARBE_WIF_H
                        col_sort.AllowRowFiltering = DefaultableBoolean.False
                        col_sort.Level = 0
                        col_sort.TabStop = False


                    Case Else
                        col_sort.Hidden = True
                        col_sort.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End Select

            Next

            Dim sort_visible As Integer
            ' The positions run from 0 for DROZ to 15 for TANZ in steps of one. KURZ gets 3, KA01
            ' gets 4, KA09 gets 12, EP__ gets 13 and GP__ gets 14. Hidden columns get no position
            ' here.
            sort_visible = 0

            ' The visible order is set by explicit key lookups after the loop. A key missing from
            ' the band throws and ends in the Catch below, so every key listed here must exist in
            ' the bound data.
            e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            e.Layout.Bands(0).Columns("DIMA").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            e.Layout.Bands(0).Columns("KA01").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            e.Layout.Bands(0).Columns("KA02").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            e.Layout.Bands(0).Columns("KA03").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            e.Layout.Bands(0).Columns("KA04").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            e.Layout.Bands(0).Columns("KA05").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            e.Layout.Bands(0).Columns("KA06").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            e.Layout.Bands(0).Columns("KA07").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            e.Layout.Bands(0).Columns("KA08").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            e.Layout.Bands(0).Columns("KA09").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            e.Layout.Bands(0).Columns("GP__").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            e.Layout.Bands(0).Columns("TANZ").Header.VisiblePosition = sort_visible
            sort_visible = sort_visible + 1

            ' Totals are only set up when tsm_SUM is checked. The footer then shows sums for KA01
            ' to KA09 and GP__ at the bottom, without a caption.
            If tsm_SUM.Checked Then
                ' The footer sits below the rows, with no caption line and no spacing after it, in
                ' the same FARBE_WIF colours as the EP, GP and TL cells.
                e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
                e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0
                e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

                ' Add summary columns.

                ' Bugfix: Muß alles durch nachselektieren aufgesetzt werden, da wenn die Dialogseite das 2. mal aufgerufen wird, läßt er ihn sich doppelt anzeigen.
                Dim sum_stunden As SummarySettings = Nothing
                Dim sum_soz As SummarySettings = Nothing
                Dim sum_lgk As SummarySettings = Nothing
                Dim sum_tr As SummarySettings = Nothing
                Dim sum_ghk As SummarySettings = Nothing
                Dim sum_sak As SummarySettings = Nothing
                Dim sum_kpr As SummarySettings = Nothing
                Dim sum_bgk As SummarySettings = Nothing
                Dim sum_gk As SummarySettings = Nothing
                Dim sum_gpges As SummarySettings = Nothing

                ' Summaries are only created when the band has none yet. On a repeated layout pass
                ' the existing set is kept, so the footer does not show each total twice.
                If ug_band_pos.Summaries.Count = 0 Then
                    ' Each summary is a Sum over one column of band 0, looked up by key. The ten
                    ' totals therefore follow KA01 to KA09 and GP__ in that order, and a missing
                    ' key throws into the Catch.
                    sum_stunden = ug_band_pos.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA01"))
                    ' The footer uses two decimals even for the hours column. A sum of 1234.5678
                    ' hours shows as 1,234.57, with the group and decimal separators taken from
                    ' the current culture.
                    sum_stunden.DisplayFormat = "{0:###,###,##0.00}"
                    sum_stunden.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    sum_stunden.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    ' Only the hours total gets a Tag, "Stunden"; the nine money totals below are
                    ' given none.
                    sum_stunden.Tag = "Stunden"
                    sum_stunden.Appearance.BackColor = FARBE_WIF_H
                    sum_stunden.Appearance.BorderColor = FARBE_WIF_V

                    ' The money totals use the same format. The trailing "0.00" forces a leading
                    ' zero and two decimals, so a sum of 0 shows as 0.00 and 0.5 as 0.50.
                    sum_soz = ug_band_pos.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA02"))
                    sum_soz.DisplayFormat = "{0:###,###,##0.00}"
                    sum_soz.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    sum_soz.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    sum_soz.Appearance.BackColor = FARBE_WIF_H
                    sum_soz.Appearance.BorderColor = FARBE_WIF_V

                    sum_lgk = ug_band_pos.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA03"))
                    sum_lgk.DisplayFormat = "{0:###,###,##0.00}"
                    sum_lgk.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    sum_lgk.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    sum_lgk.Appearance.BackColor = FARBE_WIF_H
                    sum_lgk.Appearance.BorderColor = FARBE_WIF_V


                    sum_tr = ug_band_pos.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA04"))
                    sum_tr.DisplayFormat = "{0:###,###,##0.00}"
                    sum_tr.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    sum_tr.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    sum_tr.Appearance.BackColor = FARBE_WIF_H
                    sum_tr.Appearance.BorderColor = FARBE_WIF_V

                    sum_ghk = ug_band_pos.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA05"))
                    sum_ghk.DisplayFormat = "{0:###,###,##0.00}"
                    sum_ghk.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    sum_ghk.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    sum_ghk.Appearance.BackColor = FARBE_WIF_H
                    sum_ghk.Appearance.BorderColor = FARBE_WIF_V

                    sum_sak = ug_band_pos.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA06"))
                    sum_sak.DisplayFormat = "{0:###,###,##0.00}"
                    sum_sak.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    sum_sak.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    sum_sak.Appearance.BackColor = FARBE_WIF_H
                    sum_sak.Appearance.BorderColor = FARBE_WIF_V

                    sum_kpr = ug_band_pos.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA07"))
                    sum_kpr.DisplayFormat = "{0:###,###,##0.00}"
                    sum_kpr.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    sum_kpr.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    sum_kpr.Appearance.BackColor = FARBE_WIF_H
                    sum_kpr.Appearance.BorderColor = FARBE_WIF_V

                    sum_bgk = ug_band_pos.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA08"))
                    sum_bgk.DisplayFormat = "{0:###,###,##0.00}"
                    sum_bgk.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    sum_bgk.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    sum_bgk.Appearance.BackColor = FARBE_WIF_H
                    sum_bgk.Appearance.BorderColor = FARBE_WIF_V

                    sum_gk = ug_band_pos.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA09"))
                    sum_gk.DisplayFormat = "{0:###,###,##0.00}"
                    sum_gk.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    sum_gk.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    sum_gk.Appearance.BackColor = FARBE_WIF_H
                    sum_gk.Appearance.BorderColor = FARBE_WIF_V


                    sum_gpges = ug_band_pos.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("GP__"))
                    sum_gpges.DisplayFormat = "{0:###,###,##0.00}"
                    sum_gpges.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    sum_gpges.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    sum_gpges.Appearance.BackColor = FARBE_WIF_H
                    sum_gpges.Appearance.BorderColor = FARBE_WIF_V
                Else
                    sum_stunden = ug_band_pos.Summaries(0)
                    sum_soz = ug_band_pos.Summaries(0)
                    sum_lgk = ug_band_pos.Summaries(0)
                    sum_tr = ug_band_pos.Summaries(0)
                    sum_ghk = ug_band_pos.Summaries(0)
                    sum_sak = ug_band_pos.Summaries(0)
                    sum_kpr = ug_band_pos.Summaries(0)
                    sum_bgk = ug_band_pos.Summaries(0)
                    sum_gk = ug_band_pos.Summaries(0)
                    sum_gpges = ug_band_pos.Summaries(0)
                End If


            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Exit Sub skips the rest of the method, so on this path OZANZ.Show is not reached,
            ' and the grid keeps whatever visibility it had before.
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            nichts_machen = False
            Exit Sub
        End Try

        ' In zebra mode the active row gets the AKT_ZEILE colours in every band, not only in band
        ' 0.
        If ZEBRA_EIN Then

            Try

                ' Aktive Zeile
                For Each band As UltraGridBand In OZANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next

            Catch ex As Exception
                ' An error here is passed to GL.Fehlermeldung too, but it does not end the method,
                ' so the row locks, the saved layout and Show still run.
                Dim st As New StackTrace()
                Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            End Try
        End If


        ' Positions with more than one TL (TANZ > 1) get their cost cells KA01 to KA08 set to
        ' NoEdit row by row. For example, TANZ = 3 locks them, while TANZ = 1 or 0 leaves the
        ' column setting in force. This runs after the column loop, so the cell setting is applied
        ' on top of the AllowEdit that an unchecked tsm_SPn gives the column.
        For Each row_show As UltraGridRow In OZANZ.Rows
            ' GL.iBSInt turns the TANZ cell value into an integer for the comparison. OZANZ.Rows
            ' holds the top-level rows, which belong to band 0. KA09 is not in the list, so on a
            ' row with several TL only KA01 to KA08 are locked, and KA09 follows tsm_SP9.
            If GL.iBSInt(row_show.Cells("TANZ").Value) > 1 Then
                row_show.Cells("KA01").Activation = Activation.NoEdit
                row_show.Cells("KA02").Activation = Activation.NoEdit
                row_show.Cells("KA03").Activation = Activation.NoEdit
                row_show.Cells("KA04").Activation = Activation.NoEdit
                row_show.Cells("KA05").Activation = Activation.NoEdit
                row_show.Cells("KA06").Activation = Activation.NoEdit
                row_show.Cells("KA07").Activation = Activation.NoEdit
                row_show.Cells("KA08").Activation = Activation.NoEdit
            End If

        Next

        ' After this line the active cell has the DarkBlue border from the Try and an Azure
        ' background. Like the next line, it is only reached when the column setup did not fail.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure
        e.Layout.Override.ShowInkButton = ShowInkButton.Always


        ' A saved layout is loaded only when iBSLayoutVerwalten is set. It is loaded after the
        ' defaults above, so it can override them, and the grid is translated after that.
        If OZANZ.iBSLayoutVerwalten Then OZANZ.iBSLayoutLaden()
        iBSTranslate.iBSTranslateGrid(OZANZ)

        ' Show runs only after the defaults, the row locks, any saved layout and the translation
        ' are in place, so the grid appears in its finished state.
        OZANZ.Show()

        nichts_machen = False
    End Sub
#End Region

End Class
