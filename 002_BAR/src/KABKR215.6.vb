' Sets up the look and behaviour of the OZANZ grid each time it raises InitializeLayout, in one of
' two modes chosen by P_TRE. In tree mode, band 0 gets the shared read-only layout and colours,
' and then child bands are styled according to the deepest REF_OZST level that is positive; level
' 5 shows a warning dialog instead. In position mode, band 0 is cut down to the DROZ and KURZ
' columns inside a single group. Each mode writes status-bar text first and, on an exception,
' reports it through GL.Fehlermeldung and leaves the sub. Only a run that completes without an
' exception reaches the translation and Show calls at the end.
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KABKR215
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' The sub handles only OZANZ, so sender and the OZANZ field refer to the same grid here; it
    ''' can run again whenever the grid rebuilds its layout.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        ' True selects the hierarchical display with nested bands; any other value produces the
        ' flat position list in the Else branch.
        If P_TRE = True Then
            Me.iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")
            Try
                Dim grd As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                ' CType throws InvalidCastException if sender is not an iBSuGrid; the Catch below
                ' handles it, and the grid is then neither translated nor shown.
                grd = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
                ' Band 0 is the root level; the child bands 1 to 4 reached further down come from
                ' the same grd.DisplayLayout.Bands collection.
                Dim oBand As Infragistics.Win.UltraWinGrid.UltraGridBand = grd.DisplayLayout.Bands(0)

                ' Column headers are hidden for the root band, so the captions set in the column
                ' loop never appear on screen.
                oBand.ColHeadersVisible = False
                oBand.Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                oBand.Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H

                ' Unlike position mode, tree mode draws no filler rows below the data.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

                ' Filtering, adding and deleting are all switched off, so this layout is
                ' display-only.
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False

                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Bottom
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize

                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                ' The HeaderStyle set here is replaced a few lines below by Standard; the last
                ' assignment is the one in effect.
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

                ' CheckOnExpand shows an expansion indicator on every row until the row is
                ' expanded and turns out to have no child rows.
                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True
                ' The border colour set to Transparent here is immediately replaced by
                ' OZANZ_FARBE_H. The same OZANZ_FARBE_H colour also replaces the Silver borders
                ' set above. Likewise, the Etched border style is replaced by Solid on the next
                ' lines.
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Etched
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                ' Together with SelectTypeRow Single, this allows at most one selected row at any
                ' time.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.ToVisuallyAdjacentCell
                ' Hot-tracking colours are set through the OZANZ field rather than e.Layout; both
                ' point to the same grid because the sub handles only OZANZ.
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Every column is disabled, and only the one whose key matches "tx" stays visible.
                ' The key is lowered before comparing, so "TX" or "Tx" also match, while a key
                ' such as "DROZ" falls through to Case Else and is hidden.
                For Each ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn In oBand.Columns
                    ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    Select Case ugc.Key.ToLower
                        Case "tx"
                            ' Only the root band clears the caption of the tx column; the
                            ' child-band loops below leave their captions alone and rely on the
                            ' hidden headers instead.
                            ugc.Header.Caption = ""
                            ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            ugc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            ugc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            ugc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Case Else
                            ugc.Hidden = True
                    End Select
                Next

                ' The levels are tested from deepest to shallowest, and the first positive one
                ' wins. For example, with REF_OZST4 = 3 and REF_OZST3 = 2, only the level-4 branch
                ' runs and styles bands 1 to 4. Level 5 styles no child bands and only shows the
                ' message.
                If Me.REF_OZST5 > 0 Then
                    ' ASKText is emptied first and then filled item by item with PutItemID. Only
                    ' T0 (the message) and B0 ("OK") carry text, T1 to T5 and B1 to B5 are set to
                    ' empty strings, and BI is set to "W".
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Stufenhierarchie 5 wird noch nicht unterstützt. Wenden Sie sich an Ihren Softwareberater")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "W")
                    ' DollarStatus is cleared to 0 right before ASK is called.
                    DollarStatus = 0
                    ' After ASK returns, execution continues normally, so the status becomes
                    ' "Fertig...". The grid is then translated and shown with only band 0 styled.
                    ASK()
                ElseIf Me.REF_OZST4 > 0 Then
                    ' Level 4 expects at least five bands (0 to 4). If a band index is missing,
                    ' Bands throws, the Catch reports the error, and the grid is not shown. Each
                    ' child band gets the same tx styling as band 0: headers hidden, cells
                    ' disabled and centred, and every other column hidden.
                    Dim obandx1 As Infragistics.Win.UltraWinGrid.UltraGridBand = grd.DisplayLayout.Bands(1)
                    obandx1.ColHeadersVisible = False
                    For Each ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn In obandx1.Columns
                        ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case ugc.Key.ToLower
                            Case "tx"
                                ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ugc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ugc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                ugc.Hidden = True
                        End Select
                    Next
                    ' Second child band, styled the same way as band 1.
                    Dim obandx2 As Infragistics.Win.UltraWinGrid.UltraGridBand = grd.DisplayLayout.Bands(2)
                    obandx2.ColHeadersVisible = False
                    For Each ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn In obandx2.Columns
                        ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case ugc.Key.ToLower
                            Case "tx"
                                ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ugc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ugc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                ugc.Hidden = True
                        End Select
                    Next
                    ' Third child band; it is also styled in the level-3 branch.
                    Dim obandx3 As Infragistics.Win.UltraWinGrid.UltraGridBand = grd.DisplayLayout.Bands(3)
                    obandx3.ColHeadersVisible = False
                    For Each ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn In obandx3.Columns
                        ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case ugc.Key.ToLower
                            Case "tx"
                                ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ugc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ugc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                ugc.Hidden = True
                        End Select
                    Next
                    ' Fourth child band, reached only when REF_OZST4 is the deepest positive
                    ' level.
                    Dim obandx4 As Infragistics.Win.UltraWinGrid.UltraGridBand = grd.DisplayLayout.Bands(4)
                    obandx4.ColHeadersVisible = False
                    For Each ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn In obandx4.Columns
                        ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case ugc.Key.ToLower
                            Case "tx"
                                ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ugc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ugc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                ugc.Hidden = True
                        End Select
                    Next
                ElseIf Me.REF_OZST3 > 0 Then
                    ' Level 3 styles bands 1 to 3, so at least four bands must exist.
                    Dim obandx1 As Infragistics.Win.UltraWinGrid.UltraGridBand = grd.DisplayLayout.Bands(1)
                    obandx1.ColHeadersVisible = False
                    For Each ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn In obandx1.Columns
                        ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case ugc.Key.ToLower
                            Case "tx"
                                ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ugc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ugc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                ugc.Hidden = True
                        End Select
                    Next
                    Dim obandx2 As Infragistics.Win.UltraWinGrid.UltraGridBand = grd.DisplayLayout.Bands(2)
                    obandx2.ColHeadersVisible = False
                    For Each ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn In obandx2.Columns
                        ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case ugc.Key.ToLower
                            Case "tx"
                                ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ugc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ugc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                ugc.Hidden = True
                        End Select
                    Next
                    Dim obandx3 As Infragistics.Win.UltraWinGrid.UltraGridBand = grd.DisplayLayout.Bands(3)
                    obandx3.ColHeadersVisible = False
                    For Each ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn In obandx3.Columns
                        ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case ugc.Key.ToLower
                            Case "tx"
                                ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ugc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ugc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                ugc.Hidden = True
                        End Select
                    Next
                ElseIf Me.REF_OZST2 > 0 Then
                    ' Level 2 styles bands 1 and 2.
                    Dim obandx1 As Infragistics.Win.UltraWinGrid.UltraGridBand = grd.DisplayLayout.Bands(1)
                    obandx1.ColHeadersVisible = False
                    For Each ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn In obandx1.Columns
                        ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case ugc.Key.ToLower
                            Case "tx"
                                ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ugc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ugc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                ugc.Hidden = True
                        End Select
                    Next
                    Dim obandx2 As Infragistics.Win.UltraWinGrid.UltraGridBand = grd.DisplayLayout.Bands(2)
                    obandx2.ColHeadersVisible = False
                    For Each ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn In obandx2.Columns
                        ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case ugc.Key.ToLower
                            Case "tx"
                                ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ugc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ugc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                ugc.Hidden = True
                        End Select
                    Next
                ElseIf Me.REF_OZST1 > 0 Then
                    ' Level 1 styles only band 1.
                    Dim obandx1 As Infragistics.Win.UltraWinGrid.UltraGridBand = grd.DisplayLayout.Bands(1)
                    obandx1.ColHeadersVisible = False
                    For Each ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn In obandx1.Columns
                        ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case ugc.Key.ToLower
                            Case "tx"
                                ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ugc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ugc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                ugc.Hidden = True
                        End Select
                    Next
                Else
                    ' Even when no REF_OZST level is positive, band 1 is still styled exactly as
                    ' in the level-1 branch. That requires a second band to exist; otherwise the
                    ' indexer throws and the Catch exits before the grid is shown.
                    Dim obandx1 As Infragistics.Win.UltraWinGrid.UltraGridBand = grd.DisplayLayout.Bands(1)
                    obandx1.ColHeadersVisible = False
                    For Each ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn In obandx1.Columns
                        ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case ugc.Key.ToLower
                            Case "tx"
                                ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                ugc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ugc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ugc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                ugc.Hidden = True
                        End Select
                    Next
                End If

                ' Only tree mode writes this completion text, and only when nothing above has
                ' thrown an exception.
                Me.iBS_SetStatusText("Fertig...")
            Catch ex As Exception
                ' The error is reported with the current stack trace and the exception. Exit Sub
                ' then skips iBSTranslateGrid and Show, and the status bar keeps the "aktiv" text
                ' set at the start.
                Dim xMsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        Else
            Me.iBS_SetStatusText("Aufbereiten Positionsanzeige...")
            ' Refresh repaints the form so the new status text is visible before the layout work
            ' starts.
            Me.Refresh()
            Try
                ' Position mode reads the band from e.Layout instead of casting sender, so it has
                ' no cast that could fail.
                Dim oBand As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
                ' One level, with all groups cleared before "T1" is added. Because of this, a
                ' repeated InitializeLayout starts from an empty Groups collection and adds T1
                ' exactly once.
                oBand.LevelCount = 1
                oBand.Groups.Clear()
                oBand.GroupHeadersVisible = False

                oBand.Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns scales the visible columns to fill the grid width. The widths
                ' 70 and 190 therefore act as proportions: DROZ gets about 70/260, roughly 27
                ' percent, of the width.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                ' In contrast to tree mode, filler rows are drawn below the data here.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                Dim iColCount As Integer

                For Each ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn In oBand.Columns
                    ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    ' Every column, including those hidden in Case Else, is placed in group T1,
                    ' because the assignment comes before the Select.
                    ugc.Group = oBand.Groups("T1")
                    Select Case ugc.Key.ToLower
                        ' Only DROZ and KURZ stay visible. Both are disabled, centred and
                        ' unfilterable, and both sit on level 0, the only level because LevelCount
                        ' is 1.
                        Case "droz"
                            ugc.Header.Caption = "Position"
                            ugc.Width = 70
                            ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            ugc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            ugc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            ugc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            ugc.Level = 0
                        Case "kurz"
                            ugc.Header.Caption = "Kurztext"
                            ugc.Width = 190
                            ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            ugc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            ugc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            ugc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            ugc.Level = 0
                        Case Else
                            ugc.Hidden = True
                    End Select
                Next
                ' The visible order is set explicitly: DROZ gets position 0 and KURZ position 1,
                ' and iColCount ends at 2. If either key is absent from the band, the Columns
                ' indexer throws and the Catch below handles it.
                iColCount = 0
                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = iColCount : iColCount += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = iColCount : iColCount += 1

            Catch ex As Exception
                ' As in tree mode, an error skips translation and Show. Position mode never sets a
                ' completion text, so the status stays on "Aufbereiten Positionsanzeige...".
                Dim xMsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        ' This is reached by both modes only after their Try block completes, including the
        ' level-5 path after the dialog. Translation runs before Show, so the grid is displayed
        ' with its texts already translated.
        GL.iBSTranslate.iBSTranslateGrid(OZANZ)
        OZANZ.Show()
    End Sub

End Class
