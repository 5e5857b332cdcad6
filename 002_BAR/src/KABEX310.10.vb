' Sets up the OZANZ grid each time its layout is initialised, in one of two shapes chosen by
' P_TRE. When P_TRE is set, the grid is a hierarchy. Every band it styles shows only its "tx"
' column with column headers hidden, and the REF_OZST1 to REF_OZST5 values decide how many child
' bands below band 0 get that styling. Otherwise band 0 becomes a flat list that shows only the
' DROZ and KURZ columns, placed in a single group. Both paths use the colour fields OZANZ_FARBE_V,
' OZANZ_FARBE_H and HeaderFarbe and report progress in the status bar; afterwards the grid's
' managed layout is loaded if enabled, its texts are translated and it is shown, but an exception
' in either path ends the handler before those last steps.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS

Partial Class KABEX310
    Inherits iBSForm

    ''' <summary>
    ''' Handles InitializeLayout for OZANZ only, so the band structure must already exist when this
    ''' runs. Each branch reads Bands(n) directly, and a missing band throws, which the Catch turns
    ''' into an error report and an early exit.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        ' P_TRE selects the tree layout built in this part; when it is False the flat position
        ' list in the Else part is built instead.
        If P_TRE Then
            ' Refresh repaints the form at once, so the status text shows while the rest of this
            ' synchronous handler keeps the UI thread busy.
            iBS_SetStatusText("Baumstruktur aufbereiten aktiv...") : Me.Refresh()
            Try
                Dim o_ugrid As iBSuGrid = Nothing
                ' CType throws InvalidCastException if the sender is not an iBSuGrid; the Catch
                ' then reports it and the handler stops without showing the grid.
                o_ugrid = CType(sender, iBSuGrid)
                ' Band 0 is the top level of the tree; hiding its column headers affects this band
                ' only, which is why each child band below switches its own headers off again.
                Dim band0 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(0)
                band0.ColHeadersVisible = False
                band0.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                band0.Layout.Appearance.BackColor = OZANZ_FARBE_H
                ' The layout-wide settings from here on apply to every band unless a band or
                ' column overrides them: no empty filler rows, no filtering, adding or deleting of
                ' rows, and single selection.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                ' ScrollToLastItem stops vertical scrolling once the last row is in view instead
                ' of letting it scroll up to the top of the grid.
                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
                e.Layout.Override.CellAppearance.BorderColor = Drawing.Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Drawing.Color.Silver
                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' A click on any cell selects the whole row rather than activating the cell, which
                ' fits the NoEdit activation given to every column below.
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
                ' CheckOnExpand shows an expansion indicator on every row until it is expanded,
                ' and only then checks whether child rows exist, so rows without children lose the
                ' indicator once opened.
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True
                e.Layout.Override.RowAppearance.BorderColor = Drawing.Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                ' Together with SelectTypeRow Single, at most one row can be selected at any time.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.Adjacent
                ' Hot tracking colours the cell under the mouse pointer dark blue on light blue,
                ' set through the OZANZ field rather than the event argument.
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Drawing.Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Drawing.Color.LightBlue
                ' Every band-0 column becomes read-only. Keys are compared in lower case, so "TX",
                ' "Tx" and "tx" all match, and all other columns are hidden, which leaves the text
                ' column as the only visible one.
                For Each c_col As UltraGridColumn In band0.Columns
                    c_col.CellActivation = Activation.NoEdit
                    Select Case c_col.Key.ToLower
                        Case "tx"
                            ' The caption is blanked for band 0 only; the child bands keep their
                            ' captions, which stay out of sight while their headers are hidden.
                            c_col.Header.Caption = ""
                            c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c_col.Header.Appearance.BackColor = HeaderFarbe
                            c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                            c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Case Else
                            c_col.Hidden = True
                    End Select
                Next

                ' The highest REF_OZSTn above zero decides how many child bands are styled, tested
                ' from 5 down. Example: REF_OZST5 = 0, REF_OZST4 = 0 and REF_OZST3 = 2 style bands
                ' 1 to 3, leaving any band 4 or 5 untouched. Zero or negative values fall through
                ' to the next test.
                If REF_OZST5 > 0 Then

                    ' Each child band gets the same treatment as band 0: headers off, all columns
                    ' read-only, only "tx" visible with the shared colours and no filtering. Only
                    ' in this branch is CellMultiLine also switched off, so the tx text stays on a
                    ' single line in bands 1 to 5.
                    Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band1.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                c_col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next


                    ' Band 2 repeats the band 1 settings; if the grid has fewer than three bands,
                    ' Bands(2) throws and control passes to the Catch.
                    Dim band2 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band2.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                c_col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next

                    ' Band 3 repeats the same settings, again with single-line tx cells.
                    Dim band3 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(3)
                    band3.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band3.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                c_col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next
                    ' Band 4 repeats the same settings; this and band 5 are styled only in this
                    ' branch.
                    Dim band4 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(4)
                    band4.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band4.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                c_col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next
                    ' Band 5 is the deepest band this handler styles. Any deeper band keeps the
                    ' layout-wide overrides but shows all of its columns with default header
                    ' visibility.
                    Dim band5 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(5)
                    band5.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band5.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                c_col.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next

                ElseIf REF_OZST4 > 0 Then

                    ' Four child bands. Neither this branch nor any lower one sets CellMultiLine,
                    ' so the tx columns here keep whatever multiline setting they inherit.
                    Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band1.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next


                    ' Band 2 in the four-band case, styled the same as band 1.
                    Dim band2 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band2.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next

                    ' Band 3 in the four-band case, styled the same as band 1.
                    Dim band3 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(3)
                    band3.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band3.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next
                    ' Band 4 is the last band styled when REF_OZST4 is the highest count above
                    ' zero.
                    Dim band4 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(4)
                    band4.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band4.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next

                ElseIf REF_OZST3 > 0 Then
                    ' Three child bands, reached only when REF_OZST5 and REF_OZST4 are both zero
                    ' or below and REF_OZST3 is above zero.
                    Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band1.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next


                    ' Band 2 in the three-band case, styled the same as band 1.
                    Dim band2 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band2.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next

                    ' Band 3 is the last band styled in this case; any deeper band keeps its
                    ' default column visibility.
                    Dim band3 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(3)
                    band3.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band3.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next
                ElseIf REF_OZST2 > 0 Then
                    ' Two child bands, reached when only REF_OZST2 and possibly REF_OZST1 are
                    ' above zero.
                    Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band1.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next


                    ' Band 2 is the last band styled in the two-band case.
                    Dim band2 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band2.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next
                ElseIf REF_OZST1 > 0 Then
                    ' One child band when REF_OZST1 is the only count above zero.
                    Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band1.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next
                Else
                    ' With no REF_OZSTn above zero, band 1 is still styled exactly as in the
                    ' REF_OZST1 branch. The grid therefore needs at least two bands even then, or
                    ' Bands(1) throws and the Catch ends the handler.
                    Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = o_ugrid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False
                    For Each c_col As UltraGridColumn In band1.Columns
                        c_col.CellActivation = Activation.NoEdit
                        Select Case c_col.Key.ToLower
                            Case "tx"
                                c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                c_col.Header.Appearance.BackColor = HeaderFarbe
                                c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                                c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                c_col.Hidden = True
                        End Select
                    Next
                End If

                ' The status text is cleared only when the tree branch succeeds, because the Catch
                ' exits before reaching this line.
                iBS_SetStatusText("") : Me.Refresh()
            Catch ex As Exception
                ' The exception and the current stack trace go to GL.Fehlermeldung. Exit Sub then
                ' skips layout loading, translation and Show at the end, so the status text stays
                ' set and this handler does not show the grid.
                Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        Else

            ' The flat branch shows its own status text with an immediate repaint, for the same
            ' reason as in the tree branch.
            iBS_SetStatusText("Aufbereiten Positionsanzeige...") : Me.Refresh()
            Try
                ' Here band 0 is taken from e.Layout rather than from the cast sender, so this
                ' branch needs no iBSuGrid cast.
                Dim band0 As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
                ' With one level and one group, every column that is shown sits side by side on a
                ' single row line. Clear runs before Add so band 0 ends with exactly the one group
                ' T1, even if the layout is initialised more than once.
                band0.LevelCount = 1
                band0.Groups.Clear()
                band0.GroupHeadersVisible = False
                band0.Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns fits the visible columns to the grid width, so the widths 70
                ' and 190 set below mainly set the ratio between the two visible columns.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                ' Unlike the tree layout, empty filler rows are shown here, so the list area below
                ' the last data row is filled with blank rows.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                Dim pos As Int32
                ' Every column is made read-only and put into group T1, including those hidden
                ' below. Keys are compared in lower case, and only droz and kurz stay visible,
                ' with the captions "Position" and "Kurztext".
                For Each c_col As UltraGridColumn In band0.Columns
                    c_col.CellActivation = Activation.NoEdit
                    c_col.Group = band0.Groups("T1")
                    Select Case c_col.Key.ToLower
                        Case "droz"
                            c_col.Header.Caption = "Position"
                            c_col.Width = 70
                            c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c_col.Header.Appearance.BackColor = HeaderFarbe
                            c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                            c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            ' Level 0 is the only valid level, since LevelCount was set to 1
                            ' above.
                            c_col.Level = 0
                        Case "kurz"
                            c_col.Header.Caption = "Kurztext"
                            c_col.Width = 190
                            c_col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c_col.Header.Appearance.BackColor = HeaderFarbe
                            c_col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c_col.CellAppearance.BackColor = OZANZ_FARBE_H
                            c_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            c_col.Level = 0
                        Case Else
                            c_col.Hidden = True
                    End Select
                Next
                ' Visible positions are assigned after the loop by column key, so DROZ comes first
                ' and KURZ second whatever their order in band 0; pos counts up from 0 for each
                ' placed column.
                pos = 0
                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = pos
                pos += 1

                iBS_SetStatusText("") : Me.Refresh()
            Catch ex As Exception
                ' As in the tree branch, an exception is reported and ends the handler here,
                ' leaving the status text set and skipping the final steps below.
                Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        ' Runs only after either branch has completed, so any layout that iBSLayoutLaden applies
        ' is set after, and on top of, the defaults above; it is skipped when iBSLayoutVerwalten
        ' is False.
        If OZANZ.iBSLayoutVerwalten Then
            OZANZ.iBSLayoutLaden()
        End If
        ' Translation runs after layout loading, so it works on the captions and header settings
        ' as they stand at the end of the handler.
        GL.iBSTranslate.iBSTranslateGrid(OZANZ)
        ' Show is reached only when neither branch threw an exception.
        OZANZ.Show()
    End Sub

End Class
