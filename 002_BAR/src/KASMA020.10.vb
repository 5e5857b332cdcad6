' Configures the XXANZ hierarchical grid of the KASMA020 form, reacts to clicks in it, and routes
' function keys to the form's F buttons. When the grid builds its layout, the magru flag picks one
' of two setups. With magru set, only the bez column of bands 0 and 1 stays visible. Otherwise
' only the tx column of band 0 stays visible, plus up to three child bands, depending on the
' highest of mast3, mast2 or mast1 that is above zero. Clicking a cell copies the active row's TNR
' or OZ value into H_NUMMER and calls L_ANZ, with magru and matre deciding which key is read and
' when the row toggles open or shut instead.
Imports Infragistics.Win

Partial Friend Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Handles only XXANZ.InitializeLayout, so sender is XXANZ. Both branches apply the same
    ''' grid-wide settings and differ in which column key stays visible and how many bands are
    ''' styled. The magru branch exits early, so it skips the active-row colours, saved-layout
    ''' loading and translation that end the other branch.
    ''' </summary>
    Private Sub XXANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles XXANZ.InitializeLayout
        ' Dark red, fully opaque text colour for the one visible column and for active rows.
        Dim klGlobaleSchriftFarbeH As Color = Color.FromArgb(255, 130, 0, 0)
        ' Light grey background paired with the dark red text above.
        Dim klZeileFarbe_2 As System.Drawing.Color = System.Drawing.Color.FromArgb(192, 192, 192)

        If magru Then
            '' Gruppe L0
            Try
                Dim xxGrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                xxGrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
                Dim band0 As Infragistics.Win.UltraWinGrid.UltraGridBand
                band0 = xxGrid.DisplayLayout.Bands(0)
                ' Column headers of the top band are hidden, so the single visible column shows as
                ' plain text rows.
                band0.ColHeadersVisible = False
                band0.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                band0.Layout.Appearance.BackColor = OZANZ_FARBE_H

                ' No blank filler rows are drawn below the last data row.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
                e.Layout.UseFixedHeaders = False 'Fahnen
                ' With every column but one hidden, ExtendLastColumn stretches that single column
                ' across the full grid width.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
                e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' A click selects the whole row, which ClickCell then reads through ActiveRow.
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Filter_aus_16
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Extended
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                ' This later assignment overrides the Default style set a few lines above, so
                ' headers end in Windows style.
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Windows
                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand

                e.Layout.GroupByBox.Hidden = True

                ' Only the last of each repeated assignment takes effect: row and cell borders end
                ' in OZANZ_FARBE_H, and the layout border style ends as Default.
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default

                e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.NextVisible

                e.Layout.Override.RowSpacingAfter = -10

                'Versuch mit Farbe 12.3.2020
                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                ' Together with the foreground line above, this draws the cell under the mouse
                ' pointer dark blue on light blue.
                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


                'Spalten des Kunden verstecken
                For Each column0 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band0.Columns
                    ' ActivateOnly lets cells take focus and be selected but not edited, so the
                    ' grid stays read-only.
                    column0.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly


                    ' Keys are compared in lower case, so "BEZ" or "Bez" also match. Every other
                    ' column is hidden, including any column the data source adds later.
                    Select Case column0.Key.ToLower
                        Case "bez"
                            column0.Header.Caption = ""
                            column0.CellAppearance.TextHAlign = HAlign.Default
                            column0.Header.Appearance.TextHAlign = HAlign.Default
                            column0.Header.Appearance.BackColor = HeaderFarbe
                            column0.CellAppearance.ForeColor = klGlobaleSchriftFarbeH
                            column0.CellAppearance.BackColor = klZeileFarbe_2
                            column0.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Case Else
                            column0.Hidden = True

                    End Select
                Next

                Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand
                ' The magru setup expects a second band. If fetching it or styling it throws, the
                ' catch ends the remaining setup, but the grid is still shown.
                band1 = xxGrid.DisplayLayout.Bands(1)
                band1.ColHeadersVisible = False 'Vierecksanzeige aus


                'Spalten des Kundensuchbegriff verstecken
                For Each column1 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band1.Columns
                    column1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly

                    Select Case column1.Key.ToLower
                        Case "bez"
                            column1.CellAppearance.TextHAlign = HAlign.Default
                            column1.Header.Appearance.TextHAlign = HAlign.Default
                            column1.Header.Appearance.BackColor = HeaderFarbe
                            column1.CellAppearance.ForeColor = klGlobaleSchriftFarbeH
                            column1.CellAppearance.BackColor = klZeileFarbe_2
                            column1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Case Else
                            column1.Hidden = True
                    End Select
                Next



            Catch ex As Exception
                ' The exception and the current stack trace go to GL.Fehlermeldung, and the method
                ' goes on to show the grid.
                Dim st As New StackTrace(True)
                Dim fm As New GL.Fehlermeldung(st, ex, False)
                Exit Try
            End Try
            ' Runs whether or not the setup above threw, then leaves before any of the non-magru
            ' steps.
            XXANZ.Show()
            Exit Sub
        End If
        '' Gruppe L5
        If Not magru Then 'komplett
            ' This branch is always reached when magru is False, because the magru branch exits
            ' the method.
            Try
                Dim xxGrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                xxGrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
                Dim band0 As Infragistics.Win.UltraWinGrid.UltraGridBand

                band0 = xxGrid.DisplayLayout.Bands(0)
                band0.ColHeadersVisible = False
                band0.Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                band0.Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H

                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
                e.Layout.UseFixedHeaders = False 'Fahnen
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
                e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Filter_aus_16
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Extended
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Windows
                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand

                e.Layout.GroupByBox.Hidden = True

                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default

                e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.NextVisible

                e.Layout.Override.RowSpacingAfter = -10

                'Versuch mit Farbe 12.3.2020
                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


                ' Same per-column rule as in the magru branch, but the key kept visible here is
                ' tx.
                For Each column0 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band0.Columns

                    column0.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                    Select Case column0.Key.ToLower
                        Case "tx"
                            column0.Header.Caption = ""
                            column0.CellAppearance.TextHAlign = HAlign.Default
                            column0.Header.Appearance.TextHAlign = HAlign.Default
                            column0.Header.Appearance.BackColor = HeaderFarbe
                            column0.CellAppearance.ForeColor = klGlobaleSchriftFarbeH
                            column0.CellAppearance.BackColor = klZeileFarbe_2
                            column0.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Case Else
                            column0.Hidden = True
                    End Select
                Next


                ' Picks how many child bands to style. If mast3 > 0, bands 1 to 3 are styled;
                ' otherwise if mast2 > 0, bands 1 and 2; otherwise if mast1 > 0, band 1 only. If
                ' all three are zero or less, only band 0 is styled. Example: mast1 = 2, mast2 =
                ' 3, mast3 = 0 styles bands 1 and 2. Any band not styled keeps all its columns
                ' visible.
                If mast3 > 0 Then
                    Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand
                    band1 = xxGrid.DisplayLayout.Bands(1)
                    band1.ColHeadersVisible = False 'Vierecksanzeige aus
                    For Each column1 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band1.Columns

                        column1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        Select Case column1.Key.ToLower
                            Case "tx"
                                column1.CellAppearance.TextHAlign = HAlign.Default
                                column1.Header.Appearance.TextHAlign = HAlign.Default
                                column1.Header.Appearance.BackColor = HeaderFarbe
                                column1.CellAppearance.ForeColor = klGlobaleSchriftFarbeH
                                column1.CellAppearance.BackColor = klZeileFarbe_2
                                column1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                column1.Hidden = True
                        End Select
                    Next
                    Dim band2 As Infragistics.Win.UltraWinGrid.UltraGridBand
                    ' Band 2 gets the same rule: tx shown in the shared colours, all other columns
                    ' hidden.
                    band2 = xxGrid.DisplayLayout.Bands(2)
                    band2.ColHeadersVisible = False 'Vierecksanzeige aus
                    For Each column2 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band2.Columns

                        column2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        Select Case column2.Key.ToLower
                            Case "tx"
                                column2.CellAppearance.TextHAlign = HAlign.Default
                                column2.Header.Appearance.TextHAlign = HAlign.Default
                                column2.Header.Appearance.BackColor = HeaderFarbe
                                column2.CellAppearance.ForeColor = klGlobaleSchriftFarbeH
                                column2.CellAppearance.BackColor = klZeileFarbe_2
                                column2.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                column2.Hidden = True
                        End Select
                    Next
                    Dim band3 As Infragistics.Win.UltraWinGrid.UltraGridBand
                    ' Band 3 is the deepest band styled here. Deeper bands, if present, are left
                    ' untouched.
                    band3 = xxGrid.DisplayLayout.Bands(3)
                    band3.ColHeadersVisible = False 'Vierecksanzeige aus
                    For Each column3 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band3.Columns

                        column3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        Select Case column3.Key.ToLower
                            Case "tx"
                                column3.CellAppearance.TextHAlign = HAlign.Default
                                column3.Header.Appearance.TextHAlign = HAlign.Default
                                column3.Header.Appearance.BackColor = HeaderFarbe
                                column3.CellAppearance.ForeColor = klGlobaleSchriftFarbeH
                                column3.CellAppearance.BackColor = klZeileFarbe_2
                                column3.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                column3.Hidden = True
                        End Select
                    Next
                Else
                    ' Reached only when mast3 is zero or less.
                    If mast2 > 0 Then
                        Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand
                        band1 = xxGrid.DisplayLayout.Bands(1)
                        band1.ColHeadersVisible = False 'Vierecksanzeige aus
                        For Each column1 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band1.Columns

                            column1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case column1.Key.ToLower
                                Case "tx"
                                    column1.CellAppearance.TextHAlign = HAlign.Default
                                    column1.Header.Appearance.TextHAlign = HAlign.Default
                                    column1.Header.Appearance.BackColor = HeaderFarbe
                                    column1.CellAppearance.ForeColor = klGlobaleSchriftFarbeH
                                    column1.CellAppearance.BackColor = klZeileFarbe_2
                                    column1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                Case Else
                                    column1.Hidden = True
                            End Select
                        Next
                        Dim band2 As Infragistics.Win.UltraWinGrid.UltraGridBand
                        band2 = xxGrid.DisplayLayout.Bands(2)
                        band2.ColHeadersVisible = False 'Vierecksanzeige aus
                        For Each column2 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band2.Columns

                            column2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            Select Case column2.Key.ToLower
                                Case "tx"
                                    column2.CellAppearance.TextHAlign = HAlign.Default
                                    column2.Header.Appearance.TextHAlign = HAlign.Default
                                    column2.Header.Appearance.BackColor = HeaderFarbe
                                    column2.CellAppearance.ForeColor = klGlobaleSchriftFarbeH
                                    column2.CellAppearance.BackColor = klZeileFarbe_2
                                    column2.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                Case Else
                                    column2.Hidden = True
                            End Select
                        Next
                    Else
                        ' Reached only when both mast3 and mast2 are zero or less.
                        If mast1 > 0 Then
                            Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand
                            band1 = xxGrid.DisplayLayout.Bands(1)
                            band1.ColHeadersVisible = False 'Vierecksanzeige aus
                            For Each column1 As Infragistics.Win.UltraWinGrid.UltraGridColumn In band1.Columns

                                column1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                Select Case column1.Key.ToLower
                                    Case "tx"
                                        column1.CellAppearance.TextHAlign = HAlign.Default
                                        column1.Header.Appearance.TextHAlign = HAlign.Default
                                        column1.Header.Appearance.BackColor = HeaderFarbe
                                        column1.CellAppearance.ForeColor = klGlobaleSchriftFarbeH
                                        column1.CellAppearance.BackColor = klZeileFarbe_2
                                        column1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                    Case Else
                                        column1.Hidden = True
                                End Select
                            Next
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Errors are reported the same way as in the magru branch. Setup then continues
                ' with the separate steps below.
                Dim st As New StackTrace(True)
                Dim fm As New GL.Fehlermeldung(st, ex, False)
                Exit Try
            End Try

            ' Kept in its own Try, so active-row colours are applied even if the band setup above
            ' threw partway.
            Try
                Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand
                ' Loops over every band of the grid, including bands the cascade above left
                ' unstyled.
                For Each band1 In Me.XXANZ.DisplayLayout.Bands
                    With band1.Override
                        ' The active row uses the same dark red on grey as the visible column, so
                        ' selecting a row does not change its colours.
                        .ActiveRowAppearance.ForeColor = klGlobaleSchriftFarbeH
                        .ActiveRowAppearance.BackColor = klZeileFarbe_2

                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim fm As New GL.Fehlermeldung(st, ex, False)
                Exit Try
            End Try

            ' Loads a saved layout only when the grid is set to manage layouts. Doing this after
            ' the defaults above means the loaded settings are applied last.
            If Me.XXANZ.iBSLayoutVerwalten Then
                Call Me.XXANZ.iBSLayoutLaden()
            End If

            ' Translation runs last, after any saved layout has been applied.
            Call GL.iBSTranslate.iBSTranslateGrid(Me.XXANZ)
        End If


    End Sub

    ''' <summary>
    ''' Fires after the row scroll region has scrolled.
    ''' </summary>
    Private Sub XXANZ_AfterRowRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles XXANZ.AfterRowRegionScroll

        ' Within this form code the flag is only ever set to True, here and in the expand and
        ' collapse handlers.
        nichts_machen = True
    End Sub

    Private Sub XXANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles XXANZ.MouseDoubleClick
        ' Only expands the active row and never collapses it. The event fires for a double-click
        ' anywhere on the grid, not only on a row.
        Me.XXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
    End Sub

    Private Sub XXANZ_AfterRowExpanded(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles XXANZ.AfterRowExpanded
        ' Expanding a row sets the same flag as scrolling.
        nichts_machen = True
    End Sub
    Private Sub XXANZ_AfterRowCollapsed(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles XXANZ.AfterRowCollapsed
        ' Collapsing a row sets the same flag as scrolling and expanding.
        nichts_machen = True
    End Sub
    ''' <summary>
    ''' Handles three modes in order: magru, then matre, then neither. If both flags are set, magru
    ''' wins.
    ''' </summary>
    Private Sub XXANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles XXANZ.ClickCell


        Try
            If magru Then

                Try 'Wegen Einzeiler
                    ' Reads the TNR cell of the active row as trimmed text and hands it to L_ANZ
                    ' through H_NUMMER.
                    Me.H_NUMMER.Value = GL.iBSStr(Me.XXANZ.ActiveRow.Cells("TNR").Value).Trim
                    L_ANZ()

                Catch ex As Exception
                    ' Any exception from reading TNR or from L_ANZ lands here. The click then
                    ' toggles the active row instead: an expanded row collapses, a collapsed one
                    ' expands.
                    If Me.XXANZ.ActiveRow.Expanded Then
                        Me.XXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                    Else
                        Me.XXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
                    End If
                End Try

            ElseIf matre Then
                ' In matre mode the OZ cell is read instead of TNR.
                Me.H_NUMMER.Value = GL.iBSStr(Me.XXANZ.ActiveRow.Cells("OZ").Value).Trim

                ' L_ANZ runs only when the value is longer than the sum of mast1 to mast5.
                ' Example: with mast1 = 2, mast2 = 2 and the rest 0, the threshold is 4.
                ' "01020001" (length 8) calls L_ANZ, while "0102" (length 4) does not.
                If Me.H_NUMMER.Value.Length > (mast1 + mast2 + mast3 + mast4 + mast5) Then
                    L_ANZ()

                End If
                ' In matre mode every click also toggles the active row, whether or not L_ANZ ran.
                If Me.XXANZ.ActiveRow.Expanded Then
                    Me.XXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                Else
                    Me.XXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
                End If

            ElseIf Not magru Then
                ' Reached only when neither magru nor matre is set. Every click then reads OZ and
                ' calls L_ANZ.
                Me.H_NUMMER.Value = GL.iBSStr(Me.XXANZ.ActiveRow.Cells("OZ").Value).Trim
                L_ANZ()

            End If
        Catch ex As Exception
            ' Errors are reported only in the third mode. In magru and matre mode any exception
            ' that reaches here is dropped without a message.
            If Not magru AndAlso Not matre Then
                Dim st As New StackTrace(True)
                Dim fm As New GL.Fehlermeldung(st, ex, False)
            End If
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Turns function keys into clicks on the matching F buttons and returns True, so the key is
    ''' not processed further.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' keyData includes modifier bits, so Shift+F1 or Ctrl+F1 does not match and falls through
        ' to the base class.
        If keyData = System.Windows.Forms.Keys.F1 Then
            ' Focus moves to the button before the click, so the previously focused control loses
            ' focus first and its leave handling runs before the button's click handler.
            Me.F1.Focus()
            Call Me.F1.PerformClick()
            Return True
        End If

        If keyData = System.Windows.Forms.Keys.F2 Then
            Me.F2.Focus()
            Call Me.F2.PerformClick()
            Return True
        End If

        If keyData = System.Windows.Forms.Keys.F5 Then
            Me.F5.Focus()
            Call Me.F5.PerformClick()
            Return True
        End If

        If keyData = System.Windows.Forms.Keys.F6 Then
            Me.F6.Focus()
            Call Me.F6.PerformClick()
            Return True
        End If

        ' Escape is treated the same as F7.
        If keyData = System.Windows.Forms.Keys.F7 OrElse keyData = System.Windows.Forms.Keys.Escape Then
            Me.F7.Focus()
            Call Me.F7.PerformClick()
            Return True
        End If

        If keyData = System.Windows.Forms.Keys.F8 Then
            Me.F8.Focus()
            Call Me.F8.PerformClick()
            Return True
        End If

        If keyData = System.Windows.Forms.Keys.F11 Then
            Me.F11.Focus()
            Call Me.F11.PerformClick()
            Return True
        End If

        If keyData = System.Windows.Forms.Keys.F12 Then
            Me.F12.Focus()
            Call Me.F12.PerformClick()
            Return True
        End If

        ' Every other key, including F3, F4, F9 and F10, gets the standard dialog-key handling.
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Rewrites one specific kind of Enter message into a Tab press.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If (keyData = Keys.Return) Then
            ' Only an Enter whose LParam equals 20080415 is rewritten. An ordinary Enter falls
            ' through to the base class.
            If (msg.LParam = 20080415) Then
                ' SendKeys queues a Tab, so focus moves to the next control. Returning True stops
                ' the Enter itself from being handled.
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


    ''' <summary>
    ''' Always returns True and does nothing else.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True

    End Function


    ''' <summary>
    ''' Copies one field of a DataRow into a combo box as an Integer, or clears the combo when the
    ''' field is empty.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        ' DBNull also converts to an empty string, so a null field clears the combo just like an
        ' empty one. A field name the row does not have makes Item throw.
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ' CInt throws for text that is not numeric and rounds fractional values to the nearest
            ' even number, so 2.5 becomes 2 and 3.5 becomes 4.
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

End Class
