' Sets up the DRANZ grid that sets LV quantities against actual quantities, with their prices and
' the lower and higher turnover amounts, each time the grid raises InitializeLayout. The menu
' options tsm_PDF and tsm_MAKRO choose one of two parallel column sets that carry identical
' captions. tsm_HER adds the HER column, and ZEBRA_EIN decides whether iBSuGrid_InitFarben or the
' per-column TLANZ_FARBE colours paint the cells. In PDF mode the handler also changes row data:
' it forces black on white, cuts BEZ values to 40 characters and builds a BEZ caption from PNummer
' and PKubez1. Footer sums for MIN and MER, and in the other mode also for NIN and MEN, are added
' to band 0 only once and kept on later passes. The finished captions are passed through
' iBSTranslate last.
Imports System.Data.SqlClient
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports EDIS
Imports Aloaha_ZUGFeRD
Imports BARFunktionen
Imports GlobalResources
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Gridevents"
    ''' <summary>
    ''' Lays out the comparison grid each time the grid raises InitializeLayout. Captions, widths
    ''' and visibility depend on tsm_PDF, tsm_MAKRO and tsm_HER. The footer sums are added only once
    ''' per band.
    ''' </summary>
    Private Sub DRANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout
        ' x is filled before the Try and read only by the BEZ case of the column loop, so the PDF
        ' heading must be complete before the columns are walked.
        Dim x As String
        ' The handler never clears this status text again, so it stays visible after the layout is
        ' done unless other code replaces it.
        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        ' Forces a synchronous repaint so the status text shows before the layout work below keeps
        ' the UI thread busy.
        Me.Refresh()
        ' With ZEBRA_EIN set, colouring is left to iBSuGrid_InitFarben. Every column case below
        ' then skips its own TLANZ_FARBE colours, so the two colour schemes never mix.
        If ZEBRA_EIN Then
            ' The four colour values go to iBSuGrid_InitFarben as two pairs. In this branch the
            ' handler does not set the solid borders or the middle vertical alignment of the Else
            ' branch.
            iBSuGrid_InitFarben(DRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Without zebra colouring, cell and row borders are drawn solid and cell text is
            ' centred vertically, to suit the flat per-column colours assigned in the column loop.
            DRANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        ' Default caption for the BEZ column. PDF mode replaces it at 58 with the position
        ' heading.
        x = "Kurztext"
        ' Everything up to the Try runs unguarded, so an exception here leaves the handler instead
        ' of reaching the Catch below.
        If tsm_PDF.Checked Then
            Dim enumrows As UltraGridRow
            ' Only DRANZ.Rows is walked, which holds the top-level rows of the grid. With no rows
            ' bound yet, both loops do nothing.
            Dim rows_enum As RowEnumerator = DRANZ.Rows.GetEnumerator()
            ' Sets cell-level appearance on every top-level row, which takes precedence over the
            ' column CellAppearance colours assigned further down. In PDF mode the cells therefore
            ' print black on white even when ZEBRA_EIN is off.
            While rows_enum.MoveNext()
                enumrows = rows_enum.Current
                ' The inner enumerator visits every cell of the row, including cells of columns
                ' that the column loop hides afterwards.
                Dim Enumrows1 As CellEnumerator = enumrows.Cells.GetEnumerator()
                While (Enumrows1.MoveNext)

                    Dim cell As UltraGridCell = Enumrows1.Current

                    cell.Appearance.ForeColor = Color.Black
                    cell.Appearance.BackColor = Color.White

                End While

            End While
            ' Writes the shortened text back into the cell Value, not only the display. Texts of
            ' exactly 40 characters or fewer are left alone, so Substring never runs past the end.
            For i% = 0 To DRANZ.Rows.Count - 1
                ' The test uses the cell Text, the displayed string, and the shortened Text
                ' becomes the new Value. Example: a 52-character text keeps its first 40
                ' characters and loses the last 12, while a 40-character text fails the test and
                ' stays as it is.
                If DRANZ.Rows(i%).Cells("BEZ").Text.Length > 40 Then
                    DRANZ.Rows(i%).Cells("BEZ").Value = DRANZ.Rows(i%).Cells("BEZ").Text.Substring(0, 40)
                End If
            Next
            ' Example: PNummer "01.02.0030" and PKubez1 "Mauerwerk" give " [01.02.0030 /
            ' Mauerwerk]", 25 characters. Anything past 55 characters is cut, which can remove the
            ' closing bracket.
            Dim PositionNummer As String = " [" & PNummer & " / " & PKubez1 & "]"
            If PositionNummer.Length > 55 Then
                PositionNummer = PositionNummer.Substring(0, 55)
            End If
            ' Example: "Soll/Istvergleich: " has 19 characters, so with the 25-character heading
            ' the caption is 44 characters long. After the cut it is never longer than 74. Because
            ' the heading itself starts with a space, the caption shows two spaces before the
            ' bracket.
            x = "Soll/Istvergleich: " & PositionNummer
        End If

        ' Any exception during the layout ends the handler silently. The translation at the end is
        ' then skipped as well.
        Try
            ' One hidden group T1 with a single level. Every column is put into it at 93 and given
            ' Level 0.
            With e.Layout.Bands(0)
                ' With a single level, every column header sits in one row. All visible columns
                ' are later given Level 0 to match.
                .LevelCount = 1
                ' Clearing first makes each pass start with T1 as the only group of band 0,
                ' however often InitializeLayout is raised.
                .Groups.Clear()
                ' Hiding group headers keeps T1 from adding an extra header row above the column
                ' captions.
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                ' With ExternalSortMulti the grid only shows sort indicators on header clicks and
                ' does not reorder rows itself. Any sorting has to come from the data side.
                .Override.HeaderClickAction = HeaderClickAction.ExternalSortMulti
                ' With the group-by box hidden, users cannot group rows by dragging a column
                ' header into it.
                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns stretches or shrinks all visible columns to fill the grid
                ' width. The pixel widths set below therefore act as proportions rather than fixed
                ' sizes.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                ' Empty rows fill the space below the last data row, so the grid area looks filled
                ' even when there are only a few positions.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                ' Row selectors are switched on here. The settings that follow style the
                ' selectors, the active cell and the selection.
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                ' Row selectors show the row index. Together with MaxSelectedRows = 1, only one
                ' row can be selected at a time.
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
                ' The header of the row selector column shows the docs_32 image from the project
                ' resources.
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = ShowInkButton.Never
                ' The same ActiveCellBorderThickness value is used for the selection overlay
                ' border, so the active cell and the selection are outlined with equal thickness
                ' in dark blue.
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                DRANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                DRANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                ' The selection overlay uses the system highlight colour, so it follows the
                ' Windows colour scheme rather than the grid's own colour fields.
                DRANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                ' Hot tracking colours the cell under the mouse dark blue on light blue.
                DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                ' The enumerator covers every column of band 0, so each column passes through the
                ' Select Case exactly once per layout pass.
                Dim col_enum As ColumnEnumerator = .Columns.GetEnumerator()
                While col_enum.MoveNext
                    Dim col As UltraGridColumn = col_enum.Current
                    ' Default for every column: cells cannot be activated. The numeric cases below
                    ' raise this to ActivateOnly, so those cells can be focused but not edited.
                    ' DOZ, ME_, BEZ and HER stay Disabled.
                    col.CellActivation = Activation.Disabled
                    ' Every column, hidden or not, is placed in T1, the only group of the band.
                    col.Group = .Groups("T1")
                    ' Keys are compared in lower case here. The positioning block below addresses
                    ' the same columns by upper-case keys.
                    Select Case col.Key.ToLower
                        ' DOZ is visible in both modes. Only its caption depends on tsm_PDF.
                        Case Is = "doz"
                            If tsm_PDF.Checked Then
                                ' In PDF mode the OZ header carries today's date as text in the
                                ' current culture's short date format. On screen it shows the
                                ' number of rows in dtKABPOS, for example 37 rows give "OZ [37]".
                                col.Header.Caption = CStr(Date.Today)
                            Else
                                col.Header.Caption = "OZ [" & CStr(dtKABPOS.Rows.Count) & "]"
                            End If
                            col.Width = 120
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            ' HeaderFarbe is the one header background shared by all visible
                            ' columns.
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.CellActivation = Activation.Disabled
                            If Not ZEBRA_EIN Then
                                ' In every case that sets them, TLANZ_FARBE_V is the fore colour
                                ' and TLANZ_FARBE_H the back colour.
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            ' Row filtering is switched off for each visible column, so no filter
                            ' icons appear in the headers.
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            ' TabStop False makes the Tab key skip this column. Every visible
                            ' column below is set the same way.
                            col.TabStop = False
                            ' Level 0 is the only level, because LevelCount is 1.
                            col.Level = 0
                        ' ME_ is always visible and gets the narrow width 30.
                        Case Is = "me_"
                            col.Header.Caption = "ME"
                            col.Width = 30
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.TabStop = False
                            col.Level = 0
                        ' BEZ is visible in every mode.
                        Case Is = "bez"
                            ' Uses the caption prepared in x: "Kurztext" on screen, or the
                            ' position heading when tsm_PDF is checked.
                            col.Header.Caption = x
                            ' Width example: in PDF or MAKRO mode the visible widths add up to 640
                            ' (120 + 30 + 120 + seven times 50 + 20), so BEZ gets about 120/640,
                            ' roughly 19 percent of the grid width. In the other mode they add up
                            ' to 1070 (270 + eight times 100), which gives BEZ about 11 percent.
                            ' With HER shown, each total grows by 10.
                            col.Width = 120
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            ' Long texts stay on a single line and are cut off in the display
                            ' instead of making the row taller.
                            col.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.TabStop = False
                            col.Level = 0
                        ' SOL through MER form the set shown when PDF or MAKRO is checked. SON
                        ' through MEN form the set shown when neither is checked. Exactly one of
                        ' the two sets is visible at a time, and both carry the same captions, so
                        ' the headings read alike in either mode.
                        Case Is = "sol"
                            ' Or evaluates both sides. With two Boolean operands it gives the same
                            ' result as OrElse.
                            If tsm_PDF.Checked Or tsm_MAKRO.Checked Then
                                col.Header.Caption = "LV Menge"
                                ' The narrower widths (50, and 20 for PRO) compared with 100 in
                                ' the other set change only the proportions under
                                ' ResizeAllColumns.
                                col.Width = 50
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                ' Hidden columns are also excluded from the column chooser, so the
                                ' user cannot bring back the set that belongs to the other mode.
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If
                        ' IST follows the SOL case step for step. Only the caption differs.
                        Case Is = "ist"
                            If tsm_PDF.Checked Or tsm_MAKRO.Checked Then
                                col.Header.Caption = "Ist Menge"
                                col.Width = 50
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If
                        ' DIF, PRO, EPF, GPF, MIN and MER repeat this pattern. To keep the two
                        ' sets alike, a change to one of them needs the same change in the others
                        ' and in its counterpart of the other set.
                        Case Is = "dif"
                            If tsm_PDF.Checked Or tsm_MAKRO.Checked Then
                                col.Header.Caption = "Differenz"
                                col.Width = 50
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If
                        ' PRO is the only column of this set narrower than 50.
                        Case Is = "pro"
                            If tsm_PDF.Checked Or tsm_MAKRO.Checked Then
                                col.Header.Caption = "Prozent"
                                col.Width = 20
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If

                        ' The caption of EPF matches that of EPN, so the heading reads the same in
                        ' both modes.
                        Case Is = "epf"
                            If tsm_PDF.Checked Or tsm_MAKRO.Checked Then
                                col.Header.Caption = "EP €"
                                col.Width = 50
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If

                        Case Is = "gpf"
                            If tsm_PDF.Checked Or tsm_MAKRO.Checked Then
                                col.Header.Caption = "GP €"
                                col.Width = 50
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If

                        ' MIN is summed in the footer. That summary is created on the first pass
                        ' whatever the mode, so it exists even while this column is hidden.
                        Case Is = "min"
                            If tsm_PDF.Checked Or tsm_MAKRO.Checked Then
                                col.Header.Caption = "Minderumsatz €"
                                col.Width = 50
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If
                        ' MER carries the second footer sum created on the first pass. It is
                        ' likewise kept while the column is hidden.
                        Case Is = "mer"
                            If tsm_PDF.Checked Or tsm_MAKRO.Checked Then
                                col.Header.Caption = "Mehrumsatz €"
                                col.Width = 50
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If

                        Case Is = "her"
                            ' HER depends only on tsm_HER, independent of the PDF and MAKRO
                            ' options.
                            If tsm_HER.Checked Then
                                col.Header.Caption = "Mengenherkunft"
                                ' Width 10 is the smallest proportion of all visible columns, so
                                ' this column gets the narrowest share of the grid width.
                                col.Width = 10
                                ' Unlike the numeric columns, HER has a left-aligned header and
                                ' left-aligned cells.
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Left
                                ' As with BEZ, a long text stays on one line.
                                col.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If

                        Case Is = "son"
                            ' Mirror of the SOL case: shown only when neither PDF nor MAKRO is
                            ' checked.
                            If Not (tsm_PDF.Checked Or tsm_MAKRO.Checked) Then
                                col.Header.Caption = "LV Menge"
                                ' Every column of this set gets 100, PRN included, so the eight
                                ' columns share their part of the width equally. In the other set
                                ' PRO is narrower.
                                col.Width = 100
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If

                        ' ISN mirrors IST and is shown under the same condition as SON.
                        Case Is = "isn"
                            If Not (tsm_PDF.Checked Or tsm_MAKRO.Checked) Then
                                col.Header.Caption = "Ist Menge"
                                col.Width = 100
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If
                        ' DIN mirrors DIF.
                        Case Is = "din"
                            If Not (tsm_PDF.Checked Or tsm_MAKRO.Checked) Then
                                col.Header.Caption = "Differenz"
                                col.Width = 100
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If
                        ' PRN mirrors PRO but is as wide as its neighbours.
                        Case Is = "prn"
                            If Not (tsm_PDF.Checked Or tsm_MAKRO.Checked) Then
                                col.Header.Caption = "Prozent"
                                col.Width = 100
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If

                        ' EPN mirrors EPF.
                        Case Is = "epn"
                            If Not (tsm_PDF.Checked Or tsm_MAKRO.Checked) Then
                                col.Header.Caption = "EP €"
                                col.Width = 100
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If

                        ' GPN mirrors GPF.
                        Case Is = "gpn"
                            If Not (tsm_PDF.Checked Or tsm_MAKRO.Checked) Then
                                col.Header.Caption = "GP €"
                                col.Width = 100
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If

                        ' NIN gets a footer sum only from the first pass in which this mode is
                        ' active. The summary block at the end of the band setup decides this.
                        Case Is = "nin"
                            If Not (tsm_PDF.Checked Or tsm_MAKRO.Checked) Then
                                col.Header.Caption = "Minderumsatz €"
                                col.Width = 100
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If
                        ' MEN gets the second footer sum of this mode, created together with the
                        ' one for NIN.
                        Case Is = "men"
                            If Not (tsm_PDF.Checked Or tsm_MAKRO.Checked) Then
                                col.Header.Caption = "Mehrumsatz €"
                                col.Width = 100
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellActivation = Activation.ActivateOnly
                                If Not ZEBRA_EIN Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                col.TabStop = False
                                col.Level = 0
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If

                        ' Any column not listed above stays hidden and out of the column chooser.
                        ' A new data column needs its own case here to appear.
                        Case Else
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select
                End While
                'Spaltenfolge
                Dim index% = 0
                ' DOZ, ME_ and BEZ always take positions 0, 1 and 2. The quantity and price
                ' columns follow from 3 on.
                .Columns("DOZ").Header.VisiblePosition = index : index += 1
                .Columns("ME_").Header.VisiblePosition = index : index += 1
                .Columns("BEZ").Header.VisiblePosition = index : index += 1

                ' The eight columns of the chosen set take positions 3 to 10. HER takes position
                ' 11 only when tsm_HER is checked, so it always ends up last among the positioned
                ' columns.
                If tsm_PDF.Checked Or tsm_MAKRO.Checked Then
                    ' Example for PDF or MAKRO mode: SOL 3, IST 4, DIF 5, PRO 6, EPF 7, GPF 8, MIN
                    ' 9, MER 10.
                    .Columns("SOL").Header.VisiblePosition = index : index += 1
                    .Columns("IST").Header.VisiblePosition = index : index += 1
                    .Columns("DIF").Header.VisiblePosition = index : index += 1
                    .Columns("PRO").Header.VisiblePosition = index : index += 1
                    .Columns("EPF").Header.VisiblePosition = index : index += 1
                    .Columns("GPF").Header.VisiblePosition = index : index += 1

                    .Columns("MIN").Header.VisiblePosition = index : index += 1
                    .Columns("MER").Header.VisiblePosition = index : index += 1

                    'Herkunft
                    If tsm_HER.Checked Then
                        .Columns("HER").Header.VisiblePosition = index : index += 1
                    End If
                Else
                    ' The other set uses the same order: SON 3, ISN 4, DIN 5, PRN 6, EPN 7, GPN 8,
                    ' NIN 9, MEN 10.
                    .Columns("SON").Header.VisiblePosition = index : index += 1
                    .Columns("ISN").Header.VisiblePosition = index : index += 1
                    .Columns("DIN").Header.VisiblePosition = index : index += 1
                    .Columns("PRN").Header.VisiblePosition = index : index += 1
                    .Columns("EPN").Header.VisiblePosition = index : index += 1
                    .Columns("GPN").Header.VisiblePosition = index : index += 1

                    .Columns("NIN").Header.VisiblePosition = index : index += 1
                    .Columns("MEN").Header.VisiblePosition = index : index += 1

                    'Herkunft
                    If tsm_HER.Checked Then
                        .Columns("HER").Header.VisiblePosition = index : index += 1
                    End If
                End If

                '********** grid: summenzeile  **********
                e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
                e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0
                ' The footer row and each summary cell use the FARBE_WIF pair, V for the border
                ' and H for the background.
                e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

                ' Both variables start as Nothing and are filled by one of the two branches below.
                Dim summary_MinusBetrag, summary_MehrBetrag As SummarySettings
                summary_MinusBetrag = Nothing
                summary_MehrBetrag = Nothing
                ' Summaries are created only when the band has none yet. Repeated InitializeLayout
                ' calls therefore do not stack duplicate footer sums. After this block, MIN is
                ' Summaries(0) and MER is Summaries(1).
                If .Summaries.Count = 0 Then
                    '************** Minderumsatz €****************
                    summary_MinusBetrag = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("MIN"))
                    ' Example: 1234567.5 is shown as "1,234,567.50" under en-US and "1.234.567,50"
                    ' under de-DE. The 0 before the decimal point makes zero show as "0.00" rather
                    ' than ".00".
                    summary_MinusBetrag.DisplayFormat = "{0:###,###,##0.00}"
                    ' Totals are right-aligned and bold, so they line up under the right-aligned
                    ' numbers of the column.
                    summary_MinusBetrag.Appearance.TextHAlign = HAlign.Right
                    summary_MinusBetrag.Appearance.TextVAlign = VAlign.Middle
                    summary_MinusBetrag.Appearance.FontData.Bold = DefaultableBoolean.True
                    ' Tag lives on SubObjectBase, hence the cast before assigning it.
                    CType(summary_MinusBetrag, Infragistics.Shared.SubObjectBase).Tag = ""
                    summary_MinusBetrag.Appearance.BackColor = FARBE_WIF_H
                    summary_MinusBetrag.Appearance.BorderColor = FARBE_WIF_V
                    '***************** MEHRUMSATZ ****************
                    summary_MehrBetrag = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("MER"))
                    summary_MehrBetrag.DisplayFormat = "{0:###,###,##0.00}"
                    summary_MehrBetrag.Appearance.TextHAlign = HAlign.Right
                    summary_MehrBetrag.Appearance.TextVAlign = VAlign.Middle
                    summary_MehrBetrag.Appearance.FontData.Bold = DefaultableBoolean.True
                    CType(summary_MehrBetrag, Infragistics.Shared.SubObjectBase).Tag = ""
                    summary_MehrBetrag.Appearance.BackColor = FARBE_WIF_H
                    summary_MehrBetrag.Appearance.BorderColor = FARBE_WIF_V
                Else
                    ' On every later pass the existing sums are taken as they are. The formats and
                    ' colours above apply only when the summaries are first created.
                    summary_MinusBetrag = .Summaries(0)
                    summary_MehrBetrag = .Summaries(0)
                End If
                ' True only when neither tsm_PDF nor tsm_MAKRO is checked.
                If Not (tsm_PDF.Checked Or tsm_MAKRO.Checked) Then
                    Dim summary_MinusBetrag_neu, summary_MehrBetrag_neu As SummarySettings
                    summary_MinusBetrag_neu = Nothing
                    summary_MehrBetrag_neu = Nothing
                    ' Count = 2 holds only when MIN and MER exist and the NIN and MEN sums have
                    ' not been added yet. Example: a first pass in this mode finds 0, adds MIN and
                    ' MER, then finds 2 and adds NIN and MEN, giving 4. A first pass in PDF mode
                    ' leaves 2, and the next pass without PDF or MAKRO adds the other two. From 4
                    ' on nothing more is added, and switching back to PDF mode does not remove NIN
                    ' and MEN.
                    If .Summaries.Count = 2 Then
                        '************** Minderumsatz €****************
                        summary_MinusBetrag_neu = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("NIN"))
                        ' Same format as the MIN sum, so both modes show their totals alike.
                        summary_MinusBetrag_neu.DisplayFormat = "{0:###,###,##0.00}"
                        summary_MinusBetrag_neu.Appearance.TextHAlign = HAlign.Right
                        summary_MinusBetrag_neu.Appearance.TextVAlign = VAlign.Middle
                        summary_MinusBetrag_neu.Appearance.FontData.Bold = DefaultableBoolean.True
                        CType(summary_MinusBetrag_neu, Infragistics.Shared.SubObjectBase).Tag = ""
                        summary_MinusBetrag_neu.Appearance.BackColor = FARBE_WIF_H
                        summary_MinusBetrag_neu.Appearance.BorderColor = FARBE_WIF_V
                        '***************** MEHRUMSATZ ****************
                        summary_MehrBetrag_neu = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("MEN"))
                        summary_MehrBetrag_neu.DisplayFormat = "{0:###,###,##0.00}"
                        summary_MehrBetrag_neu.Appearance.TextHAlign = HAlign.Right
                        summary_MehrBetrag_neu.Appearance.TextVAlign = VAlign.Middle
                        summary_MehrBetrag_neu.Appearance.FontData.Bold = DefaultableBoolean.True
                        CType(summary_MehrBetrag_neu, Infragistics.Shared.SubObjectBase).Tag = ""
                        summary_MehrBetrag_neu.Appearance.BackColor = FARBE_WIF_H
                        summary_MehrBetrag_neu.Appearance.BorderColor = FARBE_WIF_V
                    Else
                        ' Once all four sums exist, later passes add nothing and leave the
                        ' existing settings in place.
                        summary_MinusBetrag_neu = .Summaries(0)
                        summary_MehrBetrag_neu = .Summaries(0)
                    End If
                End If

            End With
        Catch ex As Exception
            Exit Sub
        End Try

        ' Runs after all captions are assigned. Moving it earlier would let the captions set above
        ' overwrite the translated texts.
        iBSTranslate.iBSTranslateGrid(DRANZ)
    End Sub

#End Region

End Class
