' Sets up how the BSANZ grid looks each time UltraWinGrid raises InitializeLayout, and handles two
' groups of colour menu items that work like radio buttons. The layout handler runs in a fixed
' order: it sets up the colours, then the band and its columns, then the footer sum, then the
' active-row colours. After that it may load a saved layout and finally translates the grid. The
' ZEBRA_EIN flag is read at three points, and it decides whether cell colours come from
' iBSuGrid_InitFarben or from the per-column settings. Every colour item handler keeps exactly one
' item of its group checked before it calls L_ME_ANZ, and then reopens the menu path so the user
' can keep choosing.
Imports CYLARIA.ENTW.iBS.iBSuGrid
Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' Runs whenever the grid builds its layout, which can happen more than once for the same grid.
	''' Steps that add to collections are therefore guarded or cleared first, so a second run does
	''' not stack groups or sums.
	''' </summary>
	Private Sub BSANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BSANZ.InitializeLayout

		' Clears the status text and repaints the form before the layout work starts.
		iBS_SetStatusText("")
		Refresh()
        ' When ZEBRA_EIN is True, iBSuGrid_InitFarben takes over the cell colours. The column
        ' branches below then skip their own ForeColor and BackColor. When it is False, the grid
        ' gets solid cell and row borders with text centred vertically.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(BSANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            BSANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            BSANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            BSANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        ' Any exception in this block, for example from a column key lookup, goes to the Catch.
        ' The Catch reports it and leaves the method, so the active-row colours, the saved layout
        ' and the translation are all skipped.
        Try
            With e.Layout.Bands(0)
                ' A single level and a single group "T1" with its header hidden. Every column is
                ' placed into this group in the loop below, so the grid still looks like a flat
                ' table.
                .LevelCount = 1
                ' The groups are cleared before "T1" is added, so a repeated InitializeLayout does
                ' not meet a group that already exists under that key.
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True
                ' With tsm_GRID_FIX checked, autofit is off and the widths set below are used as
                ' they are. Otherwise ResizeAllColumns stretches or shrinks the columns to fill
                ' the grid width.
                If tsm_GRID_FIX.Checked = True Then
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
                Else
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                End If
                ' Fills the area below the last data row with empty rows, so a short list still
                ' fills the grid.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' Row selectors show each row's index. Their header shows a column chooser button
                ' with the docs_32 image. Only hidden columns that are not excluded can be brought
                ' back through that chooser.
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' Only one row can be selected at a time.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnlyWhenRequired

                ' The selection overlay and the hot-track colours apply in both colour modes,
                ' because neither branch above overrides them.
                BSANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                BSANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                BSANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

                BSANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                BSANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                Dim mCol As Infragistics.Win.UltraWinGrid.UltraGridColumn
                ' Goes through every column of band 0. Every column becomes read-only and joins
                ' group "T1". The key is compared in lower case, so the match does not depend on
                ' how the data source spells the key.
                Dim mColEnum As Infragistics.Win.UltraWinGrid.ColumnEnumerator = .Columns.GetEnumerator()
                Do While mColEnum.MoveNext()
                    mCol = mColEnum.Current
                    mCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    mCol.Group = .Groups("T1")
                    Select Case mCol.Key.ToLower
                        Case "doz"
                            ' The caption comes from BLATT.Value when the layout is built, so a
                            ' later change to BLATT shows up only on the next InitializeLayout.
                            ' This is the only column with a bold header and a tooltip.
                            mCol.Header.Caption = BLATT.Value
                            mCol.Width = 100
                            mCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            mCol.Header.Appearance.BackColor = HeaderFarbe
                            mCol.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            mCol.Header.ToolTipText = "Blattnummer: " & BLATT.Value
                            mCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ' The same fixed cell colours are used in every visible column, and
                            ' only when zebra mode is off.
                            If ZEBRA_EIN = False Then
                                mCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                                mCol.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            ' Row filtering is turned off for every visible column, and each of
                            ' them sits on level 0, the only level of the band.
                            mCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            mCol.Level = 0
                        Case "men"
                            mCol.Header.Caption = "Gel."
                            mCol.Width = 100
                            mCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            mCol.Header.Appearance.BackColor = HeaderFarbe
                            mCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                mCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                                mCol.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            mCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            mCol.Level = 0
                        Case "dim"
                            mCol.Header.Caption = "ME"
                            ' At 40 this is the narrowest column. With autofit on, these widths
                            ' set the proportions between the columns instead of their exact size.
                            mCol.Width = 40
                            mCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            mCol.Header.Appearance.BackColor = HeaderFarbe
                            mCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                mCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                                mCol.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            mCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            mCol.Level = 0
                        Case "tex"
                            mCol.Header.Caption = "Blattbezeichnung"
                            mCol.Width = 200
                            mCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            mCol.Header.Appearance.BackColor = HeaderFarbe
                            mCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                mCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                                mCol.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            mCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            mCol.Level = 0
                        Case "epf"
                            ' The price columns are aligned to the right in their cells, so the
                            ' decimal places line up from row to row.
                            mCol.Header.Caption = "EP €"
                            mCol.Width = 80
                            mCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            mCol.Header.Appearance.BackColor = HeaderFarbe
                            mCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                mCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                                mCol.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            mCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            mCol.Level = 0
                        Case "gpf"
                            mCol.Header.Caption = "GP €"
                            mCol.Width = 80
                            mCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            mCol.Header.Appearance.BackColor = HeaderFarbe
                            mCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                mCol.CellAppearance.ForeColor = TLANZ_FARBE_V
                                mCol.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            mCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            mCol.Level = 0
                        ' Any column not in the six keys is hidden and also removed from the
                        ' column chooser, so the user cannot bring it back through the row
                        ' selector header.
                        Case Else
                            mCol.Hidden = True
                            mCol.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Loop
                ' Sets the display order to DOZ, MEN, DIM, TEX, EPF, GPF at positions 0 to 5,
                ' whatever order the data source uses. These lookups expect all six columns to
                ' exist.
                Dim mCounter As Integer = 0
                e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = mCounter : mCounter += 1
                e.Layout.Bands(0).Columns("MEN").Header.VisiblePosition = mCounter : mCounter += 1
                e.Layout.Bands(0).Columns("DIM").Header.VisiblePosition = mCounter : mCounter += 1
                e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = mCounter : mCounter += 1
                e.Layout.Bands(0).Columns("EPF").Header.VisiblePosition = mCounter : mCounter += 1
                e.Layout.Bands(0).Columns("GPF").Header.VisiblePosition = mCounter : mCounter += 1

                'Footer Gesamtsumme
                e.Layout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
                ' The sum footer stays fixed at the bottom of the grid, without a caption or
                ' spacing, in the FARBE_WIF colours.
                e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0
                e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H
                e.Layout.Override.SummaryFooterAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

                Dim mSum As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
                ' A sum over GPF is added only when the band has no summaries yet. This stops a
                ' repeated InitializeLayout from adding a second footer sum.
                If .Summaries.Count = 0 Then
                    mSum = .Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("GPF"))
                    ' With this format, 1234567.5 shows as 1,234,567.50 using the current
                    ' culture's separators. A total of 0 shows as 0.00, because the 0 placeholders
                    ' force one integer digit and two decimals.
                    mSum.DisplayFormat = "{0:###,###,##0.00}"
                    mSum.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    mSum.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    mSum.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    mSum.Tag = ""
                    mSum.Appearance.BackColor = FARBE_WIF_H
                    mSum.Appearance.BorderColor = FARBE_WIF_V
                    ' The position of the sum follows the band's summary position column rules
                    ' instead of a fixed left or right slot.
                    mSum.SummaryPosition = Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn
                    mSum.Appearance.FontData.SizeInPoints = 9
                Else
                    ' When a summary already exists, the first one is taken as it is, and its
                    ' appearance is not set again.
                    mSum = .Summaries.Item(0)
                End If

            End With
        Catch ex As Exception
            ' Builds the error report from the current stack trace and the exception, then leaves
            ' the method. The layout may be left half configured.
            Dim mFM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        End Try

        ' Only in zebra mode, each band's override gets the AKT_ZEILE colours for the active row.
        ' In the other mode, the active row keeps whatever the grid would otherwise use.
        If ZEBRA_EIN = True Then
            Try
                Dim mBandEnum As Infragistics.Win.UltraWinGrid.BandEnumerator = BSANZ.DisplayLayout.Bands.GetEnumerator()
                Dim mBand As Infragistics.Win.UltraWinGrid.UltraGridBand

                Dim mOver As Infragistics.Win.UltraWinGrid.UltraGridOverride
                Do While mBandEnum.MoveNext()
                    mBand = mBandEnum.Current
                    mOver = mBand.Override
                    mOver.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    mOver.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    mOver = Nothing
                Loop
            Catch ex As Exception
                Dim mFM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                Exit Sub
            End Try
        End If

        ' Runs after all the defaults above, so a saved layout loaded here can override the
        ' captions, positions, widths and autofit choices that were just set.
        If BSANZ.iBSLayoutVerwalten = True Then BSANZ.iBSLayoutLaden()

        ' Translation runs last, so it works on the final column setup, including any saved layout
        ' that was loaded.
        GL.iBSTranslate.iBSTranslateGrid(BSANZ)

    End Sub

	''' <summary>
	''' When the handler finds the item unchecked, it only checks it again. So a click can never
	''' leave the group with no item selected, and L_ME_ANZ is not called on that path.
	''' </summary>
	Private Sub tsm_NOR_Standard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NOR_Standard.Click
        If tsm_NOR_Standard.Checked = False Then
            tsm_NOR_Standard.Checked = True
        Else
            ' When the item is checked, the other eleven items of the group are cleared first.
            ' This way, when L_ME_ANZ runs, only this item is checked.
            tsm_NOR_Honeydew.Checked = False
            tsm_NOR_LightBlue.Checked = False
            tsm_NOR_LightGray.Checked = False
            tsm_NOR_LightGreen.Checked = False
            tsm_NOR_LightYellow.Checked = False
            tsm_NOR_Pink.Checked = False
            tsm_NOR_WhiteSmoke.Checked = False
            tsm_NOR_LavenderBlush.Checked = False
            tsm_NOR_Violet.Checked = False
            tsm_NOR_Wheat.Checked = False
            tsm_NOR_MintCream.Checked = False

            L_ME_ANZ()

            ' A menu click closes the drop-downs. Reopening the parent first and then its submenu
            ' brings the user back to where they were, ready for another choice.
            tsm_OPTIONEN.ShowDropDown()
            tsm_NOR.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as tsm_NOR_Standard_Click, with Honeydew as the item that ends up as the
    ''' only checked one.
    ''' </summary>
    Private Sub tsm_NOR_Honeydew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NOR_Honeydew.Click
        If tsm_NOR_Honeydew.Checked = False Then
            tsm_NOR_Honeydew.Checked = True
        Else
            tsm_NOR_Standard.Checked = False
            tsm_NOR_LightBlue.Checked = False
            tsm_NOR_LightGray.Checked = False
            tsm_NOR_LightGreen.Checked = False
            tsm_NOR_LightYellow.Checked = False
            tsm_NOR_Pink.Checked = False
            tsm_NOR_WhiteSmoke.Checked = False
            tsm_NOR_LavenderBlush.Checked = False
            tsm_NOR_Violet.Checked = False
            tsm_NOR_Wheat.Checked = False
            tsm_NOR_MintCream.Checked = False

            L_ME_ANZ()

            tsm_OPTIONEN.ShowDropDown()
            tsm_NOR.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as the other group handlers. The item re-checks itself when it is found
    ''' unchecked. Otherwise it clears the rest of the group, calls L_ME_ANZ and reopens the menus.
    ''' </summary>
    Private Sub tsm_NOR_LightBlue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NOR_LightBlue.Click
        If tsm_NOR_LightBlue.Checked = False Then
            tsm_NOR_LightBlue.Checked = True
        Else
            tsm_NOR_Standard.Checked = False
            tsm_NOR_Honeydew.Checked = False
            tsm_NOR_LightGray.Checked = False
            tsm_NOR_LightGreen.Checked = False
            tsm_NOR_LightYellow.Checked = False
            tsm_NOR_Pink.Checked = False
            tsm_NOR_WhiteSmoke.Checked = False
            tsm_NOR_LavenderBlush.Checked = False
            tsm_NOR_Violet.Checked = False
            tsm_NOR_Wheat.Checked = False
            tsm_NOR_MintCream.Checked = False

            L_ME_ANZ()

            tsm_OPTIONEN.ShowDropDown()
            tsm_NOR.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' This handler differs from the others only in which item stays checked. Every handler lists
    ''' the other eleven items of the group by hand, so a new item in the group has to be added to
    ''' each of them.
    ''' </summary>
    Private Sub tsm_NOR_LightGray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NOR_LightGray.Click
        If tsm_NOR_LightGray.Checked = False Then
            tsm_NOR_LightGray.Checked = True
        Else
            tsm_NOR_Standard.Checked = False
            tsm_NOR_Honeydew.Checked = False
            tsm_NOR_LightBlue.Checked = False
            tsm_NOR_LightGreen.Checked = False
            tsm_NOR_LightYellow.Checked = False
            tsm_NOR_Pink.Checked = False
            tsm_NOR_WhiteSmoke.Checked = False
            tsm_NOR_LavenderBlush.Checked = False
            tsm_NOR_Violet.Checked = False
            tsm_NOR_Wheat.Checked = False
            tsm_NOR_MintCream.Checked = False

            L_ME_ANZ()

            tsm_OPTIONEN.ShowDropDown()
            tsm_NOR.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Handles LightGreen in the same way as the group's other items.
    ''' </summary>
    Private Sub tsm_NOR_LightGreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NOR_LightGreen.Click
        If tsm_NOR_LightGreen.Checked = False Then
            tsm_NOR_LightGreen.Checked = True
        Else
            tsm_NOR_Standard.Checked = False
            tsm_NOR_Honeydew.Checked = False
            tsm_NOR_LightBlue.Checked = False
            tsm_NOR_LightGray.Checked = False
            tsm_NOR_LightYellow.Checked = False
            tsm_NOR_Pink.Checked = False
            tsm_NOR_WhiteSmoke.Checked = False
            tsm_NOR_LavenderBlush.Checked = False
            tsm_NOR_Violet.Checked = False
            tsm_NOR_Wheat.Checked = False
            tsm_NOR_MintCream.Checked = False

            L_ME_ANZ()

            tsm_OPTIONEN.ShowDropDown()
            tsm_NOR.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Handles LightYellow in the same way as the group's other items.
    ''' </summary>
    Private Sub tsm_NOR_LightYellow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NOR_LightYellow.Click
        If tsm_NOR_LightYellow.Checked = False Then
            tsm_NOR_LightYellow.Checked = True
        Else
            tsm_NOR_Standard.Checked = False
            tsm_NOR_Honeydew.Checked = False
            tsm_NOR_LightBlue.Checked = False
            tsm_NOR_LightGray.Checked = False
            tsm_NOR_LightGreen.Checked = False
            tsm_NOR_Pink.Checked = False
            tsm_NOR_WhiteSmoke.Checked = False
            tsm_NOR_LavenderBlush.Checked = False
            tsm_NOR_Violet.Checked = False
            tsm_NOR_Wheat.Checked = False
            tsm_NOR_MintCream.Checked = False

            L_ME_ANZ()

            tsm_OPTIONEN.ShowDropDown()
            tsm_NOR.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Handles Pink in the same way as the group's other items.
    ''' </summary>
    Private Sub tsm_NOR_Pink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NOR_Pink.Click
        If tsm_NOR_Pink.Checked = False Then
            tsm_NOR_Pink.Checked = True
        Else
            tsm_NOR_Standard.Checked = False
            tsm_NOR_Honeydew.Checked = False
            tsm_NOR_LightBlue.Checked = False
            tsm_NOR_LightGray.Checked = False
            tsm_NOR_LightGreen.Checked = False
            tsm_NOR_LightYellow.Checked = False
            tsm_NOR_WhiteSmoke.Checked = False
            tsm_NOR_LavenderBlush.Checked = False
            tsm_NOR_Violet.Checked = False
            tsm_NOR_Wheat.Checked = False
            tsm_NOR_MintCream.Checked = False

            L_ME_ANZ()

            tsm_OPTIONEN.ShowDropDown()
            tsm_NOR.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Handles WhiteSmoke in the same way as the group's other items.
    ''' </summary>
    Private Sub tsm_NOR_WhiteSmoke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NOR_WhiteSmoke.Click
        If tsm_NOR_WhiteSmoke.Checked = False Then
            tsm_NOR_WhiteSmoke.Checked = True
        Else
            tsm_NOR_Standard.Checked = False
            tsm_NOR_Honeydew.Checked = False
            tsm_NOR_LightBlue.Checked = False
            tsm_NOR_LightGray.Checked = False
            tsm_NOR_LightGreen.Checked = False
            tsm_NOR_LightYellow.Checked = False
            tsm_NOR_Pink.Checked = False
            tsm_NOR_LavenderBlush.Checked = False
            tsm_NOR_Violet.Checked = False
            tsm_NOR_Wheat.Checked = False
            tsm_NOR_MintCream.Checked = False

            L_ME_ANZ()

            tsm_OPTIONEN.ShowDropDown()
            tsm_NOR.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Handles LavenderBlush in the same way as the group's other items.
    ''' </summary>
    Private Sub tsm_NOR_LavenderBlush_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NOR_LavenderBlush.Click
        If tsm_NOR_LavenderBlush.Checked = False Then
            tsm_NOR_LavenderBlush.Checked = True
        Else
            tsm_NOR_Standard.Checked = False
            tsm_NOR_Honeydew.Checked = False
            tsm_NOR_LightBlue.Checked = False
            tsm_NOR_LightGray.Checked = False
            tsm_NOR_LightGreen.Checked = False
            tsm_NOR_LightYellow.Checked = False
            tsm_NOR_Pink.Checked = False
            tsm_NOR_WhiteSmoke.Checked = False
            tsm_NOR_Violet.Checked = False
            tsm_NOR_Wheat.Checked = False
            tsm_NOR_MintCream.Checked = False

            L_ME_ANZ()

            tsm_OPTIONEN.ShowDropDown()
            tsm_NOR.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Handles Violet in the same way as the group's other items.
    ''' </summary>
    Private Sub tsm_NOR_Violet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NOR_Violet.Click
        If tsm_NOR_Violet.Checked = False Then
            tsm_NOR_Violet.Checked = True
        Else
            tsm_NOR_Standard.Checked = False
            tsm_NOR_Honeydew.Checked = False
            tsm_NOR_LightBlue.Checked = False
            tsm_NOR_LightGray.Checked = False
            tsm_NOR_LightGreen.Checked = False
            tsm_NOR_LightYellow.Checked = False
            tsm_NOR_Pink.Checked = False
            tsm_NOR_WhiteSmoke.Checked = False
            tsm_NOR_LavenderBlush.Checked = False
            tsm_NOR_Wheat.Checked = False
            tsm_NOR_MintCream.Checked = False

            L_ME_ANZ()

            tsm_OPTIONEN.ShowDropDown()
            tsm_NOR.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Handles Wheat in the same way as the group's other items.
    ''' </summary>
    Private Sub tsm_NOR_Wheat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NOR_Wheat.Click
        If tsm_NOR_Wheat.Checked = False Then
            tsm_NOR_Wheat.Checked = True
        Else
            tsm_NOR_Standard.Checked = False
            tsm_NOR_Honeydew.Checked = False
            tsm_NOR_LightBlue.Checked = False
            tsm_NOR_LightGray.Checked = False
            tsm_NOR_LightGreen.Checked = False
            tsm_NOR_LightYellow.Checked = False
            tsm_NOR_Pink.Checked = False
            tsm_NOR_WhiteSmoke.Checked = False
            tsm_NOR_LavenderBlush.Checked = False
            tsm_NOR_Violet.Checked = False
            tsm_NOR_MintCream.Checked = False

            L_ME_ANZ()

            tsm_OPTIONEN.ShowDropDown()
            tsm_NOR.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Handles MintCream in the same way as the group's other items.
    ''' </summary>
    Private Sub tsm_NOR_MintCream_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NOR_MintCream.Click
        If tsm_NOR_MintCream.Checked = False Then
            tsm_NOR_MintCream.Checked = True
        Else
            tsm_NOR_Standard.Checked = False
            tsm_NOR_Honeydew.Checked = False
            tsm_NOR_LightBlue.Checked = False
            tsm_NOR_LightGray.Checked = False
            tsm_NOR_LightGreen.Checked = False
            tsm_NOR_LightYellow.Checked = False
            tsm_NOR_Pink.Checked = False
            tsm_NOR_WhiteSmoke.Checked = False
            tsm_NOR_LavenderBlush.Checked = False
            tsm_NOR_Violet.Checked = False
            tsm_NOR_Wheat.Checked = False

            L_ME_ANZ()

            tsm_OPTIONEN.ShowDropDown()
            tsm_NOR.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Works like the first group's handlers, but on the tsm_SUM items. Re-checking an unchecked
    ''' item keeps one item selected. Clearing the other eleven happens before L_ME_ANZ, and the
    ''' reopen goes through tsm_OPTIONEN and then tsm_SUM.
    ''' </summary>
    Private Sub tsm_SUM_Standard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SUM_Standard.Click
        If tsm_SUM_Standard.Checked = False Then
            tsm_SUM_Standard.Checked = True
        Else
            ' The tsm_SUM group is handled separately from tsm_NOR, so one item can be checked in
            ' each group at the same time.
            tsm_SUM_Honeydew.Checked = False
            tsm_SUM_LightBlue.Checked = False
            tsm_SUM_LightGray.Checked = False
            tsm_SUM_LightGreen.Checked = False
            tsm_SUM_LightYellow.Checked = False
            tsm_SUM_Pink.Checked = False
            tsm_SUM_WhiteSmoke.Checked = False
            tsm_SUM_LavenderBlush.Checked = False
            tsm_SUM_Violet.Checked = False
            tsm_SUM_Wheat.Checked = False
            tsm_SUM_MintCream.Checked = False

            L_ME_ANZ()

            ' Reopens the sum submenu rather than the other colour submenu, so the user stays in
            ' the group they were using.
            tsm_OPTIONEN.ShowDropDown()
            tsm_SUM.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Handles Honeydew in the tsm_SUM group in the same way as tsm_SUM_Standard_Click.
    ''' </summary>
    Private Sub tsm_SUM_Honeydew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SUM_Honeydew.Click
        If tsm_SUM_Honeydew.Checked = False Then
            tsm_SUM_Honeydew.Checked = True
        Else
            tsm_SUM_Standard.Checked = False
            tsm_SUM_LightBlue.Checked = False
            tsm_SUM_LightGray.Checked = False
            tsm_SUM_LightGreen.Checked = False
            tsm_SUM_LightYellow.Checked = False
            tsm_SUM_Pink.Checked = False
            tsm_SUM_WhiteSmoke.Checked = False
            tsm_SUM_LavenderBlush.Checked = False
            tsm_SUM_Violet.Checked = False
            tsm_SUM_Wheat.Checked = False
            tsm_SUM_MintCream.Checked = False

            L_ME_ANZ()

            tsm_OPTIONEN.ShowDropDown()
            tsm_SUM.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Handles LightBlue in the tsm_SUM group in the same way as tsm_SUM_Standard_Click.
    ''' </summary>
    Private Sub tsm_SUM_LightBlue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SUM_LightBlue.Click
        If tsm_SUM_LightBlue.Checked = False Then
            tsm_SUM_LightBlue.Checked = True
        Else
            tsm_SUM_Standard.Checked = False
            tsm_SUM_Honeydew.Checked = False
            tsm_SUM_LightGray.Checked = False
            tsm_SUM_LightGreen.Checked = False
            tsm_SUM_LightYellow.Checked = False
            tsm_SUM_Pink.Checked = False
            tsm_SUM_WhiteSmoke.Checked = False
            tsm_SUM_LavenderBlush.Checked = False
            tsm_SUM_Violet.Checked = False
            tsm_SUM_Wheat.Checked = False
            tsm_SUM_MintCream.Checked = False

            L_ME_ANZ()

            tsm_OPTIONEN.ShowDropDown()
            tsm_SUM.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Handles LightGray in the tsm_SUM group in the same way as tsm_SUM_Standard_Click.
    ''' </summary>
    Private Sub tsm_SUM_LightGray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SUM_LightGray.Click
        If tsm_SUM_LightGray.Checked = False Then
            tsm_SUM_LightGray.Checked = True
        Else
            tsm_SUM_Standard.Checked = False
            tsm_SUM_Honeydew.Checked = False
            tsm_SUM_LightBlue.Checked = False
            tsm_SUM_LightGreen.Checked = False
            tsm_SUM_LightYellow.Checked = False
            tsm_SUM_Pink.Checked = False
            tsm_SUM_WhiteSmoke.Checked = False
            tsm_SUM_LavenderBlush.Checked = False
            tsm_SUM_Violet.Checked = False
            tsm_SUM_Wheat.Checked = False
            tsm_SUM_MintCream.Checked = False

            L_ME_ANZ()

            tsm_OPTIONEN.ShowDropDown()
            tsm_SUM.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Handles LightGreen in the tsm_SUM group in the same way. L_ME_ANZ runs only after the other
    ''' eleven items have been cleared.
    ''' </summary>
    Private Sub tsm_SUM_LightGreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SUM_LightGreen.Click
        If tsm_SUM_LightGreen.Checked = False Then
            tsm_SUM_LightGreen.Checked = True
        Else
            tsm_SUM_Standard.Checked = False
            tsm_SUM_Honeydew.Checked = False
            tsm_SUM_LightBlue.Checked = False
            tsm_SUM_LightGray.Checked = False
            tsm_SUM_LightYellow.Checked = False
            tsm_SUM_Pink.Checked = False
            tsm_SUM_WhiteSmoke.Checked = False
            tsm_SUM_LavenderBlush.Checked = False
            tsm_SUM_Violet.Checked = False
            tsm_SUM_Wheat.Checked = False
            tsm_SUM_MintCream.Checked = False

            L_ME_ANZ()

            tsm_OPTIONEN.ShowDropDown()
            tsm_SUM.ShowDropDown()
        End If
    End Sub

End Class
