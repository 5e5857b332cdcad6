' Handles the STANZ project grid's keyboard, mouse, scroll and layout events, and searches its row
' tree recursively for a row matching H_NUMMER. The ScrollenAktiv flag is set by the scroll
' handler and read by both click handlers, so the first click or double-click after a scroll only
' clears the flag and does nothing else. Enter and single click read the active row's TNR cell and
' pass it to L_ANZ_PRO. If reading that cell fails, they toggle the row's expansion instead.
' L_ZEIGE_PR chooses its match column from the tsm_ANZ_* menu checks and walks child bands depth
' first.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub STANZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles STANZ.KeyDown
        Dim tmpTNR As String

        ' While StartMerker is True, every key is ignored and no navigation or loading happens.
        If StartMerker = True Then
            Exit Sub
        End If
        ' The values are standard Windows key codes: 38/40 are Up/Down, 39/37 are Right/Left
        ' (expand or collapse), 34/33 are PageDown/PageUp, 36/35 are Home/End and 13 is Enter.
        ' Other keys fall through unhandled.
        Select Case e.KeyValue
            Case 38
                STANZ.PerformAction(UltraGridAction.AboveCell)
                e.Handled = True
            Case 40
                STANZ.PerformAction(UltraGridAction.BelowCell)
                e.Handled = True
            Case 39
                STANZ.PerformAction(UltraGridAction.ExpandRow)
                e.Handled = True
            Case 37
                STANZ.PerformAction(UltraGridAction.CollapseRow)
                e.Handled = True
            Case 34
                STANZ.PerformAction(UltraGridAction.NextRowPage)
                e.Handled = True
            Case 33
                STANZ.PerformAction(UltraGridAction.PrevRowPage)
                e.Handled = True
            Case 36
                STANZ.PerformAction(UltraGridAction.FirstRowInGrid)
                e.Handled = True
            Case 35
                STANZ.PerformAction(UltraGridAction.LastRowInGrid)
                e.Handled = True
            Case 13
                Try
                    ' If there is no active row, or the row's TNR cell cannot be read, the
                    ' exception skips L_ANZ_PRO and goes to the expand/collapse toggle in the
                    ' Catch.
                    tmpTNR = GL.GLModule.iBSStr(STANZ.ActiveRow.Cells("TNR").Value).Trim
                    L_ANZ_PRO(tmpTNR)
                    ' The row is loaded with L_ANZ_PRO first, and L_PR_AKT("N") is called only
                    ' when tsm_ENTER is checked.
                    If tsm_ENTER.Checked = True Then
                        L_PR_AKT("N")
                    End If
                Catch ex As Exception
                    ' The toggle works like a tree node: an expanded row collapses, a collapsed
                    ' row expands.
                    If STANZ.ActiveRow Is Nothing Then
                        ' No active row, so there is nothing to expand or collapse.
                    ElseIf STANZ.ActiveRow.Expanded Then
                        STANZ.PerformAction(UltraGridAction.CollapseRow)
                    Else
                        STANZ.PerformAction(UltraGridAction.ExpandRow)
                    End If
                End Try
                ' Runs after both the success path and the Catch, so Enter always returns focus to
                ' H_NUMMER.
                H_NUMMER.Focus()
        End Select
    End Sub
    Private Sub STANZ_AfterRowRegionScroll(ByVal sender As System.Object, e As RowScrollRegionEventArgs) Handles STANZ.AfterRowRegionScroll
        ' Scrolling leaves this flag True until the next click or double-click consumes it.
        ScrollenAktiv = True
    End Sub
    Private Sub STANZ_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles STANZ.MouseDoubleClick
        ' A double-click that follows a scroll is swallowed, and only the flag is reset.
        If ScrollenAktiv Then
            ScrollenAktiv = False
        Else
            Dim tmpTNR As String
            Try
                ' A row without children triggers F4.PerformClick and exits. A row with children
                ' skips this block and reaches the expand step in the second Try.
                If STANZ.ActiveRow.HasChild = False Then
                    tmpTNR = GL.GLModule.iBSStr(STANZ.ActiveRow.Cells("TNR").Value).Trim
                    F4.PerformClick()
                    Exit Sub
                End If
            Catch ex As Exception
                ' ASKText is rebuilt from empty: T0 holds the error text, B0 holds OK, all other T
                ' and B keys are blanked, and BI is set to W. DollarStatus is reset to 0 before
                ' ASK is called.
                ASKText = ""
                GL.UFModule.PutItemID(ASKText, "T0", "Fehler beim Lesen der Projektnummer im Projektraster. Bitte noch einmal versuchen.")
                GL.UFModule.PutItemID(ASKText, "T1", "")
                GL.UFModule.PutItemID(ASKText, "T2", "")
                GL.UFModule.PutItemID(ASKText, "T3", "")
                GL.UFModule.PutItemID(ASKText, "T4", "")
                GL.UFModule.PutItemID(ASKText, "T5", "")
                GL.UFModule.PutItemID(ASKText, "B0", "OK")
                GL.UFModule.PutItemID(ASKText, "B1", "")
                GL.UFModule.PutItemID(ASKText, "B2", "")
                GL.UFModule.PutItemID(ASKText, "B3", "")
                GL.UFModule.PutItemID(ASKText, "B4", "")
                GL.UFModule.PutItemID(ASKText, "B5", "")
                GL.UFModule.PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
            End Try
            Try
                ' Each failure gets its own Try, so an error reading TNR still lets this expand
                ' attempt run afterwards.
                If STANZ.ActiveRow.HasChild = True Then
                    STANZ.PerformAction(UltraGridAction.ExpandRow)
                End If
            Catch ex As Exception
                ' Same ASKText layout as the read error above, but with the expand failure text in
                ' T0.
                ASKText = ""
                GL.UFModule.PutItemID(ASKText, "T0", "Konnte das Projektraster nicht erweitern. Bitte noch einmal versuchen.")
                GL.UFModule.PutItemID(ASKText, "T1", "")
                GL.UFModule.PutItemID(ASKText, "T2", "")
                GL.UFModule.PutItemID(ASKText, "T3", "")
                GL.UFModule.PutItemID(ASKText, "T4", "")
                GL.UFModule.PutItemID(ASKText, "T5", "")
                GL.UFModule.PutItemID(ASKText, "B0", "OK")
                GL.UFModule.PutItemID(ASKText, "B1", "")
                GL.UFModule.PutItemID(ASKText, "B2", "")
                GL.UFModule.PutItemID(ASKText, "B3", "")
                GL.UFModule.PutItemID(ASKText, "B4", "")
                GL.UFModule.PutItemID(ASKText, "B5", "")
                GL.UFModule.PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
            End Try
        End If
    End Sub
    Private Sub STANZ_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles STANZ.MouseClick
        ' Unlike the double-click handler, a click with no active row returns at once, before the
        ' scroll flag is touched.
        If STANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If
        If ScrollenAktiv Then
            ScrollenAktiv = False
        Else
            Dim tmpTNR As String
            ' ebene is set to 1 before L_SCHALTEN is called, so that call sees the new level.
            ebene = 1
            L_SCHALTEN()
            Try
                tmpTNR = GL.GLModule.iBSStr(STANZ.ActiveRow.Cells("TNR").Value).Trim
                L_ANZ_PRO(tmpTNR)
            Catch ex As Exception
                ' As with Enter, a row whose TNR cannot be read toggles expansion instead of
                ' loading.
                If STANZ.ActiveRow.Expanded Then
                    STANZ.PerformAction(UltraGridAction.CollapseRow)
                Else
                    STANZ.PerformAction(UltraGridAction.ExpandRow)
                End If
            End Try
        End If
    End Sub

    Private Sub STANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles STANZ.InitializeLayout
        ' The status text is set and the form refreshed before the layout work, so the message is
        ' painted while it runs.
        iBS_SetStatusText("Aufbereiten Projektanzeige...")
        Refresh()
        Try
            Dim uGrid As iBSuGrid = Nothing
            Dim tmpBand As UltraGridBand
            Dim tmpBand1 As UltraGridBand
            ' sender is cast to iBSuGrid. The band-0 and band-1 settings below are made through
            ' this grid, while the hot-track colours use STANZ directly.
            uGrid = CType(sender, iBSuGrid)
            tmpBand = uGrid.DisplayLayout.Bands(0)
            tmpBand.ColHeadersVisible = False
            tmpBand.Layout.Appearance.ForeColor = OZANZ_FARBE_V
            tmpBand.Layout.Appearance.BackColor = OZANZ_FARBE_H
            e.Layout.EmptyRowSettings.ShowEmptyRows = False
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = False
            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.AllowAddNew = AllowAddNew.No
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
            e.Layout.Override.HeaderStyle = HeaderStyle.Default
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single
            ' This assignment replaces the Default header style set a few lines earlier.
            e.Layout.Override.HeaderStyle = HeaderStyle.Standard
            e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
            e.Layout.GroupByBox.Hidden = True
            e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
            ' Each border colour property keeps only its last assignment, so rows and cells end up
            ' with OZANZ_FARBE_H borders.
            e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
            e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H
            e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
            e.Layout.BorderStyle = UIElementBorderStyle.Solid

            e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Band
            e.Layout.Override.RowSpacingAfter = -10

            STANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            STANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Dim col1 As UltraGridColumn
            ' Every column is made read-only and only the bez column stays visible. Keys are
            ' lowercased first, so BEZ or Bez also match.
            For Each col1 In tmpBand.Columns
                col1.CellActivation = Activation.NoEdit
                Select Case col1.Key.ToLower
                    Case "bez"
                        col1.Header.Caption = ""
                        col1.CellAppearance.TextHAlign = HAlign.Left
                        col1.Header.Appearance.TextHAlign = HAlign.Left
                        col1.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col1.CellAppearance.BackColor = OZANZ_FARBE_H

                        col1.AllowRowFiltering = DefaultableBoolean.False
                    Case Else
                        col1.Hidden = True
                End Select
            Next

            ' If the layout has no second band, this access throws. The Catch then exits before
            ' the status is cleared and before translation.
            tmpBand1 = uGrid.DisplayLayout.Bands(1)
            tmpBand1.ColHeadersVisible = False
            For Each Spalte As UltraGridColumn In tmpBand1.Columns
                Spalte.CellActivation = Activation.NoEdit
                Select Case Spalte.Key.ToLower
                    Case "bez"
                        Spalte.CellAppearance.TextHAlign = HAlign.Left
                        Spalte.Header.Appearance.TextHAlign = HAlign.Left
                        Spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
                        Spalte.CellAppearance.BackColor = OZANZ_FARBE_H
                        Spalte.AllowRowFiltering = DefaultableBoolean.False

                    Case Else
                        Spalte.Hidden = True
                End Select
            Next

        Catch ex As Exception
            ' Any layout error is passed to GL.Fehlermeldung together with the current stack
            ' trace, and the rest of the setup is skipped.
            Dim fmd As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        iBS_SetStatusText("")
        Refresh()
        STANZ.Show()
        ' The grid is translated only after a successful layout and after it has been shown.
        GL.iBSTranslate.iBSTranslateGrid(STANZ)
    End Sub
    ''' <summary>
    ''' Searches udr's child rows depth first and stops at the first child that matches H_NUMMER.
    ''' Returns True only when a match is found among children. When neither menu group is checked,
    ''' no branch returns, so VB's default of False is the result.
    ''' </summary>
    Private Function L_ZEIGE_PR(ByRef udr As UltraGridRow) As Boolean
        Dim ctmpTNR As System.Collections.IEnumerator
        Dim tmpCHBand As UltraGridChildBand
        Dim tmpSTRow As UltraGridRow
        ' In LI/GR mode the NUMMER column is compared, and a matching row is both activated and
        ' selected. For example, a cell value of " 4711 " is trimmed to "4711" before it is
        ' compared with H_NUMMER.Value.
        If tsm_ANZ_LI.Checked = True Or tsm_ANZ_GR.Checked = True Then
            If udr.HasChild = True Then
                ctmpTNR = udr.ChildBands.GetEnumerator
                Do While ctmpTNR.MoveNext
                    tmpCHBand = CType(ctmpTNR.Current, UltraGridChildBand)
                    For Each tmpSTRow In tmpCHBand.Rows
                        If GL.GLModule.iBSStr(tmpSTRow.Cells("NUMMER").Value).Trim = H_NUMMER.Value Then
                            tmpSTRow.Activated = True
                            tmpSTRow.Selected = True
                            Return True
                        End If
                        ' The search recurses into a non-matching child, and a True from deeper in
                        ' the tree ends the whole search.
                        If L_ZEIGE_PR(tmpSTRow) = True Then
                            Return True
                        End If
                    Next
                Loop
            Else
                ' At a row without children, a match is activated and selected, but the function
                ' then continues to the Return False below.
                If GL.GLModule.iBSStr(udr.Cells("NUMMER").Value).Trim = H_NUMMER.Value Then
                    udr.Activated = True
                    udr.Selected = True
                End If
            End If
            Return False
        Else
            Dim txtTNR As String = ""
            ' In ST/AG mode the TNR column is compared, and a match is only activated, not
            ' selected.
            If tsm_ANZ_ST.Checked = True Or tsm_ANZ_AG.Checked = True Then
                If udr.HasChild = True Then
                    ctmpTNR = udr.ChildBands.GetEnumerator
                    Do While ctmpTNR.MoveNext
                        tmpCHBand = CType(ctmpTNR.Current, UltraGridChildBand)
                        For Each tmpSTRow In tmpCHBand.Rows
                            Try
                                ' A row whose TNR cannot be read counts as an empty string, so it
                                ' only matches if H_NUMMER.Value is itself empty.
                                txtTNR = GL.GLModule.iBSStr(tmpSTRow.Cells("TNR").Value).Trim
                            Catch ex As Exception
                                txtTNR = ""
                            End Try

                            If txtTNR = H_NUMMER.Value Then
                                tmpSTRow.Activated = True
                                Return True
                            End If
                            If L_ZEIGE_PR(tmpSTRow) = True Then
                                Return True
                            End If
                        Next
                    Loop
                Else
                    Try
                        ' The same fallback to an empty string applies to a row without children.
                        txtTNR = GL.GLModule.iBSStr(udr.Cells("TNR").Value).Trim
                    Catch ex As Exception
                        txtTNR = ""
                    End Try
                    If txtTNR = H_NUMMER.Value Then
                        udr.Activated = True
                    End If
                End If
                Return False
            End If
        End If
    End Function

End Class
