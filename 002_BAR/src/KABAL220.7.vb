' Configures the OZANZ grid whenever it raises InitializeLayout, in one of two modes chosen by
' P_TREE. In tree mode, band 0 and a number of child bands are reduced to a single visible "tx"
' column with no headers. How many child bands get this treatment depends on which of G_OZST5 down
' to G_OZST1 is the first one above zero. In list mode, band 0 is laid out as one group of seven
' named columns in a fixed order, active-row colours are set when ZEBRA_EIN is on, and top-level
' rows with a non-empty PART are tinted. Both modes then translate the grid, load a stored layout
' if enabled, and show it. A failure inside a Try is handed to GL.Fehlermeldung and leaves the
' handler early, so those final steps are skipped.
Imports GL

Partial Friend Class KABAL220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs on every InitializeLayout of OZANZ, so every setting below is applied again each time.
    ''' The handler shares the form-level flags P_TREE and ZEBRA_EIN, the G_OZST counters, and the
    ''' colour fields with the rest of the class.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

        ' Tree mode. The status text is set and Refresh repaints the form before the layout work
        ' starts, so the message is visible while the bands are prepared.
        If P_TREE Then
            iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")
            Refresh()

            Try
                Dim o As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                ' CType raises InvalidCastException if the sender is not an iBSuGrid. The Catch
                ' below then reports the exception and leaves the handler.
                o = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                Dim ub As Infragistics.Win.UltraWinGrid.UltraGridBand
                ' Band 0 is the root level. Its column headers are hidden, and its layout colours
                ' use the pair OZANZ_FARBE_V and OZANZ_FARBE_H, the same pair given later to every
                ' visible tx cell.
                ub = o.DisplayLayout.Bands(0)
                ub.ColHeadersVisible = False
                ub.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                ub.Layout.Appearance.BackColor = OZANZ_FARBE_H

                ' Tree mode hides filler rows below the data. List mode turns them on at the
                ' matching step further down.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                ' ResizeAllColumns stretches the columns to the grid width, so the one visible tx
                ' column fills it. List mode sets AutoFitStyle to None so that its fixed widths
                ' stay as set.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                ' Filtering is allowed at layout level, but each visible tx column turns it off
                ' again in the column loops. The column setting is the narrower of the two.
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None

                ' These Silver border colours are set again later in this block, first to
                ' Transparent and then to OZANZ_FARBE_H. The last assignment is the one that stays
                ' in effect.
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver

                ' Adding and deleting rows are both disabled. Together with ActivateOnly on every
                ' column, this leaves the tree read-only for the user.
                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False

                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect

                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                ' Row selectors are numbered by visible index, which is the position among the
                ' rows currently shown. List mode numbers them by RowIndex instead.
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ButtonAppearance
                ' The selector header is drawn as a button with the filter_aus_16 resource image.
                ' List mode uses forwd_16 in the same place.
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

                ' HeaderStyle is assigned twice in this block, first Default and then Windows a
                ' few lines down. Windows is the value that remains.
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Default
                ' Only column selection is set to Extended. Cell and row selection keep the
                ' default type.
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.Extended
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Default
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Windows
                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True

                ' Row borders go to Transparent and then at once to OZANZ_FARBE_H. Cell borders
                ' get the same colour, which is also the cell background, so the borders match the
                ' background.
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H

                ' BorderStyle is set to Default and then overwritten with Solid, so Solid is the
                ' style in effect.
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid

                'nur eine Zeile markieren 18.06.2009
                e.Layout.Override.MaxSelectedRows = 1

                ' This setting and the hot-track colours below are written through
                ' OZANZ.DisplayLayout rather than through e.Layout, unlike the surrounding
                ' settings.
                OZANZ.DisplayLayout.Override.DefaultRowHeight = 20

                ' With CellOnly, vertical cell navigation inside the row layout moves from cell to
                ' cell.
                e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.CellOnly

                ' Hovered cells get dark blue text on light blue. List mode uses the same two
                ' colours.
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Root band columns. Every column first gets ActivateOnly. Only the column keyed
                ' "tx" (any letter case, because of LCase$) stays visible and is styled. Any other
                ' key is hidden, and Continue Do skips its styling. For example, keys "TX" and
                ' "ID" give a visible TX column and a hidden ID column.
                Dim CL As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                CL = ub.Columns.GetEnumerator

                Do While CL.MoveNext
                    With CL.Current
                        .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        Select Case LCase$(.Key)
                            Case "tx"
                            Case Else
                                .Hidden = True
                                Continue Do
                        End Select

                        ' The caption is emptied even though this band's header row is already
                        ' hidden. The child-band loops below do not touch the caption.
                        .Header.Caption = ""
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.BackColor = HeaderFarbe
                        .CellAppearance.ForeColor = OZANZ_FARBE_V
                        .CellAppearance.BackColor = OZANZ_FARBE_H
                        ' Filtering is switched off and cell text is kept to one line, so each
                        ' tree node shows as a single line of text.
                        .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                    End With
                Loop

                ' Chooses how many child bands are styled. The first positive counter, checked in
                ' the order G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, selects bands 1 to 5, 1
                ' to 4, 1 to 3, 1 to 2, or only band 1. For example, G_OZST5 = 0 and G_OZST4 = 3
                ' gives bands 1 to 4. Each branch indexes its bands directly, so the grid must
                ' already have that many; if indexing fails, the Catch reports it and exits.
                If G_OZST5 > 0 Then

                    ' Band 1, the first child level. It gets the same tx-only column rule as band
                    ' 0 and hidden headers.
                    ub = o.DisplayLayout.Bands(1)
                    ub.ColHeadersVisible = False

                    Dim CL1 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL1 = ub.Columns.GetEnumerator

                    Do While CL1.MoveNext
                        With CL1.Current
                            ' ActivateOnly is set before the key test, so hidden columns receive
                            ' it too.
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                    ' Band 2 repeats the same loop with its own enumerator local, CL2.
                    ub = o.DisplayLayout.Bands(2)
                    ub.ColHeadersVisible = False

                    Dim CL2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL2 = ub.Columns.GetEnumerator

                    Do While CL2.MoveNext
                        With CL2.Current
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                    ' Band 3 repeats the same loop with its own enumerator local.
                    ub = o.DisplayLayout.Bands(3)
                    ub.ColHeadersVisible = False

                    Dim CL3 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL3 = ub.Columns.GetEnumerator

                    Do While CL3.MoveNext
                        With CL3.Current
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                    ' Band 4, the second-deepest level styled in this branch.
                    ub = o.DisplayLayout.Bands(4)
                    ub.ColHeadersVisible = False

                    Dim CL4 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL4 = ub.Columns.GetEnumerator

                    Do While CL4.MoveNext
                        With CL4.Current
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                    ' Band 5 is the deepest level this handler styles. It is reached only when
                    ' G_OZST5 is greater than zero.
                    ub = o.DisplayLayout.Bands(5)
                    ub.ColHeadersVisible = False

                    Dim CL5 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL5 = ub.Columns.GetEnumerator

                    Do While CL5.MoveNext
                        With CL5.Current
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                ElseIf G_OZST4 > 0 Then

                    ' G_OZST5 is not positive but G_OZST4 is. Bands 1 to 4 are styled, each with
                    ' the identical tx-only loop.
                    ub = o.DisplayLayout.Bands(1)
                    ub.ColHeadersVisible = False

                    Dim CL1 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL1 = ub.Columns.GetEnumerator

                    Do While CL1.MoveNext
                        With CL1.Current
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                    ub = o.DisplayLayout.Bands(2)
                    ub.ColHeadersVisible = False

                    Dim CL2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL2 = ub.Columns.GetEnumerator

                    Do While CL2.MoveNext
                        With CL2.Current
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                    ub = o.DisplayLayout.Bands(3)
                    ub.ColHeadersVisible = False

                    Dim CL3 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL3 = ub.Columns.GetEnumerator

                    Do While CL3.MoveNext
                        With CL3.Current
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                    ub = o.DisplayLayout.Bands(4)
                    ub.ColHeadersVisible = False

                    Dim CL4 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL4 = ub.Columns.GetEnumerator

                    Do While CL4.MoveNext
                        With CL4.Current
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                ElseIf G_OZST3 > 0 Then

                    ' The G_OZST3 branch styles bands 1 to 3.
                    ub = o.DisplayLayout.Bands(1)
                    ub.ColHeadersVisible = False

                    Dim CL1 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL1 = ub.Columns.GetEnumerator

                    Do While CL1.MoveNext
                        With CL1.Current
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                    ub = o.DisplayLayout.Bands(2)
                    ub.ColHeadersVisible = False

                    Dim CL2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL2 = ub.Columns.GetEnumerator

                    Do While CL2.MoveNext
                        With CL2.Current
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                    ub = o.DisplayLayout.Bands(3)
                    ub.ColHeadersVisible = False

                    Dim CL3 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL3 = ub.Columns.GetEnumerator

                    Do While CL3.MoveNext
                        With CL3.Current
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                ElseIf G_OZST2 > 0 Then

                    ' The G_OZST2 branch styles bands 1 and 2.
                    ub = o.DisplayLayout.Bands(1)
                    ub.ColHeadersVisible = False

                    Dim CL1 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL1 = ub.Columns.GetEnumerator

                    Do While CL1.MoveNext
                        With CL1.Current
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                    ub = o.DisplayLayout.Bands(2)
                    ub.ColHeadersVisible = False

                    Dim CL2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL2 = ub.Columns.GetEnumerator

                    Do While CL2.MoveNext
                        With CL2.Current
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                ElseIf G_OZST1 > 0 Then

                    ' The G_OZST1 branch styles band 1 only.
                    ub = o.DisplayLayout.Bands(1)
                    ub.ColHeadersVisible = False

                    Dim CL1 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL1 = ub.Columns.GetEnumerator

                    Do While CL1.MoveNext
                        With CL1.Current
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                Else

                    ' No counter is positive, and band 1 is still styled exactly as in the G_OZST1
                    ' branch. When no error occurs, tree mode therefore always styles at least
                    ' bands 0 and 1.
                    ub = o.DisplayLayout.Bands(1)
                    ub.ColHeadersVisible = False

                    Dim CL1 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                    CL1 = ub.Columns.GetEnumerator

                    Do While CL1.MoveNext
                        With CL1.Current
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case LCase$(.Key)
                                Case "tx"
                                Case Else
                                    .Hidden = True
                                    Continue Do
                            End Select

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.False
                        End With
                    Loop

                End If

                ' Clears the status message once the tree styling has finished. This step is not
                ' reached when the Catch exits.
                iBS_SetStatusText("")
                Refresh()

            Catch ex As Exception

                ' The stack trace is taken with file information and passed, together with the
                ' exception, to GL.Fehlermeldung. Exit Sub then skips translation, layout loading
                ' and Show at the end of the handler.
                Dim ST As New System.Diagnostics.StackTrace(True)
                Dim F As New GL.Fehlermeldung(ST, ex, False, "")

                Exit Sub

            End Try

        Else

            ' List mode shows the flat position list in band 0.
            iBS_SetStatusText("Aufbereiten Positionsanzeige...")
            Refresh()

            ' With ZEBRA_EIN off, cells and rows get solid borders and middle vertical alignment,
            ' and each column gets the fixed colours below. With it on, nothing is set here, the
            ' column colours are skipped, and active-row colours are set after the column setup.
            If ZEBRA_EIN Then
            Else
                OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End If

            Try

                Dim B As Infragistics.Win.UltraWinGrid.UltraGridBand
                Dim I As Integer
                ' Band 0 is given one row level, so every column sits on one line at Level 0.
                B = e.Layout.Bands(0)
                B.LevelCount = 1

                ' The groups are cleared before "T1" is added, so each run starts from exactly one
                ' group, which every column joins in the loop below.
                B.Groups.Clear()
                B.GroupHeadersVisible = False
                B.Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True

                ' Automatic fitting is off, so the explicit widths below stay as set: 40 for ME
                ' and Art, 70 for the number and amount columns, and 170 for Kurztext.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                ' Selectors show the row index. The selector header is a button with the forwd_16
                ' image.
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ButtonAppearance
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.forwd_16
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                Dim CL As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                CL = B.Columns.GetEnumerator

                ' Recognises seven keys, compared in lower case: droz, lvm_, dim_, kurz, part,
                ' ep__ and gp__. Each gets a caption, width and alignment. Any other column is
                ' hidden.
                Do While CL.MoveNext
                    With CL.Current
                        .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ' Every column joins group T1, including the ones hidden by Case Else.
                        .Group = B.Groups("T1")
                        Select Case LCase$(.Key)
                            Case "droz"

                                ' The DROZ header shows the number of rows in dtKABPOS, in bold.
                                ' For example, 42 rows give the caption "42".
                                .Header.Caption = CStr(dtKABPOS.Rows.Count)
                                .Width = 70
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ' Fixed fore and back colours are applied only when zebra mode is
                                ' off. This check is repeated in each case below.
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0


                            Case "lvm_"


                                ' The LV Menge column has a right-aligned header and centred
                                ' cells, and it cannot be filtered.
                                .Header.Caption = "LV Menge"
                                .Width = 70
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0


                            Case "dim_"


                                .Header.Caption = "ME"
                                .Width = 40
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                ' Among the visible columns, filtering is allowed only on ME,
                                ' Kurztext and Art.
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                                .Level = 0


                            Case "kurz"

                                .Header.Caption = "Kurztext"
                                .Width = 170
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                                ' Kurztext is the only column with multi-line cells, and it is
                                ' also the widest at 170.
                                .Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
                                .Level = 0


                            Case "part"

                                .Header.Caption = "Art"
                                .Width = 40
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                                .Level = 0


                            Case "ep__"

                                ' EP and GP have the same settings: width 70, right-aligned
                                ' header, centred cells, no filtering.
                                .Header.Caption = "EP €"
                                .Width = 70
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0


                            Case "gp__"

                                .Header.Caption = "GP €"
                                .Width = 70
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0

                            Case Else
                                    ' Every unrecognised column is hidden, but it keeps
                                    ' ActivateOnly and its T1 membership.
                                    .Hidden = True

                        End Select

                    End With
                Loop

                ' Sets the column order by giving each header a position and then increasing I:
                ' DROZ 0, LVM_ 1, DIM_ 2, KURZ 3, PART 4, EP__ 5, GP__ 6.
                I = 0

                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = I : I = I + 1
                e.Layout.Bands(0).Columns("LVM_").Header.VisiblePosition = I : I = I + 1
                e.Layout.Bands(0).Columns("DIM_").Header.VisiblePosition = I : I = I + 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = I : I = I + 1
                e.Layout.Bands(0).Columns("PART").Header.VisiblePosition = I : I = I + 1
                e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = I : I = I + 1
                e.Layout.Bands(0).Columns("GP__").Header.VisiblePosition = I : I = I + 1

            Catch ex As Exception

                ' The error is reported as in tree mode. Exiting here also skips the zebra
                ' colours, the row tinting, translation and Show.
                Dim ST As New System.Diagnostics.StackTrace(True)
                Dim F As New GL.Fehlermeldung(ST, ex, False, "")

                Exit Sub

            End Try

            ' Zebra mode only. Every band's Override gets the active-row colours AKT_ZEILE_V and
            ' AKT_ZEILE_H.
            If ZEBRA_EIN Then
                Try

                    Dim BandEnum As Infragistics.Win.UltraWinGrid.BandEnumerator
                    Dim ub As Infragistics.Win.UltraWinGrid.UltraGridBand
                    Dim uo As Infragistics.Win.UltraWinGrid.UltraGridOverride

                    BandEnum = OZANZ.DisplayLayout.Bands.GetEnumerator
                    Do While BandEnum.MoveNext
                        ub = BandEnum.Current
                        uo = ub.Override
                        uo.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        uo.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                        ' Resetting the two locals only drops the references before the next band.
                        uo = Nothing
                        ub = Nothing
                    Loop

                Catch ex As Exception

                    Dim ST As New System.Diagnostics.StackTrace(True)
                    Dim F As New GL.Fehlermeldung(ST, ex, False, "")

                    Exit Sub

                End Try
            End If

            ' The loop walks OZANZ.Rows outside any Try, so a failure here is not routed to
            ' Fehlermeldung.
            Dim r As Infragistics.Win.UltraWinGrid.RowEnumerator
            r = OZANZ.Rows.GetEnumerator
            Do While r.MoveNext
                With r.Current
                    ' PART goes through iBSStr. Rows where the result is empty keep their colours.
                    If iBSStr(.Cells("PART").Value) = "" Then
                    Else
                        ' A row with a non-empty PART, for example "Z", gets LightCoral on all
                        ' seven of the columns named in the key cases.
                        .Cells("DROZ").Appearance.BackColor = Color.LightCoral
                        .Cells("LVM_").Appearance.BackColor = Color.LightCoral
                        .Cells("DIM_").Appearance.BackColor = Color.LightCoral
                        .Cells("KURZ").Appearance.BackColor = Color.LightCoral
                        .Cells("PART").Appearance.BackColor = Color.LightCoral
                        .Cells("EP__").Appearance.BackColor = Color.LightCoral
                        .Cells("GP__").Appearance.BackColor = Color.LightCoral
                    End If


                End With
            Loop

        End If

        ' Translation runs in both modes, after the mode-specific captions have been set.
        iBSTranslateGrid(OZANZ)

        ' The stored layout is loaded only if layout management is enabled on the grid. It runs
        ' after every setting above, so it comes last in the sequence.
        If OZANZ.iBSLayoutVerwalten Then OZANZ.iBSLayoutLaden()
        ' The grid is shown only when no Catch has exited the handler.
        OZANZ.Show()

    End Sub

End Class
