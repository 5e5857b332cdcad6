' Formats the OZANZ grid whenever its layout is initialized, in one of two modes chosen by P_TRE:
' a tree view or a flat position list. In tree mode, band 0 and a number of child bands are
' reduced to their single "tx" column with headers hidden; how many child bands are styled depends
' on which of G_OZST5 down to G_OZST1 is the first one above zero. In list mode, band 0 shows five
' position columns in a fixed order on one row level, and every other column is hidden. Both modes
' share the active-cell and selection-overlay colours and end with GL.iBSTranslateGrid and
' OZANZ.Show. The tree mode leaves early on an exception, so translation and showing are skipped
' there.
Imports Infragistics
Imports Infragistics.Win.UltraWinGrid
Imports System.Math
Imports GL
Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs each time the grid raises InitializeLayout, which happens when its data is bound, so
    ''' P_TRE and the G_OZST values must already be set before OZANZ receives its data source.
    ''' Otherwise the wrong mode or band count is applied.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        ' P_TRE True selects the hierarchical tree layout. Any other value falls through to the
        ' flat position list in the Else branch.
        If P_TRE = True Then
            iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")
            Try

                Dim O As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                ' The implicit conversion requires the sender to be an iBSuGrid. If the cast
                ' fails, the Catch below handles it and the sub is left.
                O = sender
                ' Band 0 holds the top level of the tree. Each deeper level is styled separately
                ' further down as Bands(1), Bands(2) and so on.
                Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = O.DisplayLayout.Bands(0)
                ' Column headers are hidden for every band in tree mode, so only the text cells
                ' are visible.
                Band.ColHeadersVisible = False
                Band.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                Band.Layout.Appearance.BackColor = OZANZ_FARBE_H

                'keine leeren Zeilen...
                e.Layout.EmptyRowSettings.ShowEmptyRows = False

                e.Layout.ScrollBounds = Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False

                ' Only the "tx" column stays visible after the loop below, so extending the last
                ' column lets that one text column fill the whole grid width.
                e.Layout.AutoFitStyle = Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                'keine Filtersymbole
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
                e.Layout.Override.FixedHeaderIndicator = Win.UltraWinGrid.FixedHeaderIndicator.None
                ' These Silver border colours are assigned again further down. The final values
                ' for row and cell borders are OZANZ_FARBE_H.
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                e.Layout.Override.AllowAddNew = Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Win.VAlign.Middle
                ' Clicking any cell selects the whole row. Together with the single row selection
                ' type and MaxSelectedRows = 1, at most one tree node is selected at a time.
                e.Layout.Override.CellClickAction = Win.UltraWinGrid.CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                ' HeaderStyle is set twice in this block, and the later value, Standard, is the
                ' one that remains.
                e.Layout.Override.HeaderStyle = Win.HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeCol = Win.UltraWinGrid.SelectType.None
                e.Layout.Override.SelectTypeRow = Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.HeaderStyle = Win.HeaderStyle.Standard

                ' No expansion indicators are drawn in any band of the tree.
                e.Layout.Override.ExpansionIndicator = Win.UltraWinGrid.ShowExpansionIndicator.Never
                e.Layout.GroupByBox.Hidden = True
                ' RowAppearance.BorderColor is assigned Transparent and then OZANZ_FARBE_H, so the
                ' second value is the effective one.
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                ' BorderStyle is set to TwoColor and then Solid, so the grid ends up with a Solid
                ' border.
                e.Layout.BorderStyle = Win.UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = Win.UIElementBorderStyle.Solid
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.RowLayoutCellNavigationVertical = Win.UltraWinGrid.RowLayoutCellNavigation.SpatiallyWithinGroup
                ' The same ActiveCellBorderThickness value is used for the selection overlay
                ' below. The list branch repeats this block of active-cell, overlay and hot-track
                ' settings so that both modes look alike.
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                ' These settings go through Me.OZANZ instead of e.Layout. Because the handler is
                ' only attached to OZANZ, both refer to the same grid.
                Me.OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                Me.OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                Me.OZANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
                Me.OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                Me.OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                ' Every column is made read-only first, and then only "tx" stays visible. The key
                ' is lowercased, so "TX", "Tx" and "tx" all match.
                For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band.Columns

                    oColumn.CellActivation = Win.UltraWinGrid.Activation.NoEdit

                    Select Case oColumn.Key.ToLower
                        Case "tx"
                            ' The caption is cleared even though headers are hidden for this band.
                            oColumn.Header.Caption = ""

                            oColumn.CellAppearance.TextHAlign = Win.HAlign.Left
                            oColumn.Header.Appearance.TextHAlign = Win.HAlign.Left
                            oColumn.Header.Appearance.BackColor = HeaderFarbe

                            oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = OZANZ_FARBE_H

                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Case Else
                            ' Every column other than "tx" is hidden, so a new data column never
                            ' shows up in the tree without being added here.
                            oColumn.Hidden = True

                    End Select
                Next

                ' The level counters are tested from 5 down to 1, and the first one above zero
                ' wins. For example, G_OZST5 = 0, G_OZST4 = 0 and G_OZST3 = 2 selects the
                ' three-level branch, which styles Bands(1) to Bands(3).
                If G_OZST5 > 0 Then
                    ' ASKText is emptied first so that no keys from an earlier message are carried
                    ' into this one.
                    ASKText = ""
                    ' The T keys carry the message lines, telling the user that five hierarchy
                    ' levels are not supported. The B keys carry button captions, with only B0
                    ' filled as "OK".
                    PutItemID(ASKText, "T0", "Die Stufenhierarchie 5 wird noch nicht unterstützt.")
                    PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater")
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
                    PutItemID(ASKText, "BI", "I")
                    ' DollarStatus is set to 0 before ASK runs. ASK then uses the texts collected
                    ' in ASKText. In this branch no child band is styled at all; only band 0 keeps
                    ' the formatting above.
                    DollarStatus = 0
                    ASK()
                ElseIf G_OZST4 > 0 Then

                    'Ab hier für 4 Stufen
                    Dim Band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = O.DisplayLayout.Bands(1)
                    ' For four levels, Bands(1) to Bands(4) each get the same treatment as band 0.
                    ' Every indexed band must exist in the bound data; a missing band raises an
                    ' exception that ends in the Catch.
                    Band1.ColHeadersVisible = False
                    For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band1.Columns

                        oColumn.CellActivation = Win.UltraWinGrid.Activation.NoEdit

                        Select Case oColumn.Key.ToLower
                            Case "tx"
                                oColumn.CellAppearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.BackColor = HeaderFarbe

                                oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                oColumn.Hidden = True

                        End Select
                    Next

                    ' This is the second child band of the four-level tree, styled in the same
                    ' way.
                    Dim Band2 As Infragistics.Win.UltraWinGrid.UltraGridBand = O.DisplayLayout.Bands(2)
                    Band2.ColHeadersVisible = False
                    For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band2.Columns

                        oColumn.CellActivation = Win.UltraWinGrid.Activation.NoEdit

                        Select Case oColumn.Key.ToLower
                            Case "tx"
                                oColumn.CellAppearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.BackColor = HeaderFarbe

                                oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                oColumn.Hidden = True

                        End Select
                    Next

                    ' This is the third child band of the four-level tree.
                    Dim Band3 As Infragistics.Win.UltraWinGrid.UltraGridBand = O.DisplayLayout.Bands(3)
                    Band3.ColHeadersVisible = False
                    For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band3.Columns

                        oColumn.CellActivation = Win.UltraWinGrid.Activation.NoEdit

                        Select Case oColumn.Key.ToLower
                            Case "tx"
                                oColumn.CellAppearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.BackColor = HeaderFarbe

                                oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = OZANZ_FARBE_H

                                oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                oColumn.Hidden = True

                        End Select
                    Next

                    ' Bands(4) is the deepest band styled anywhere in this handler.
                    Dim Band4 As Infragistics.Win.UltraWinGrid.UltraGridBand = O.DisplayLayout.Bands(4)
                    Band4.ColHeadersVisible = False
                    For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band4.Columns

                        oColumn.CellActivation = Win.UltraWinGrid.Activation.NoEdit

                        Select Case oColumn.Key.ToLower
                            Case "tx"
                                oColumn.CellAppearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.BackColor = HeaderFarbe

                                oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = OZANZ_FARBE_H

                                oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                oColumn.Hidden = True

                        End Select
                    Next
                ElseIf G_OZST3 > 0 Then

                    'Ab hier für 3 Stufen
                    Dim Band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = O.DisplayLayout.Bands(1)
                    ' For three levels, only Bands(1) to Bands(3) are styled, using the same
                    ' column rules.
                    Band1.ColHeadersVisible = False
                    For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band1.Columns

                        oColumn.CellActivation = Win.UltraWinGrid.Activation.NoEdit

                        Select Case oColumn.Key.ToLower
                            Case "tx"
                                oColumn.CellAppearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.BackColor = HeaderFarbe

                                oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                oColumn.Hidden = True

                        End Select
                    Next

                    Dim Band2 As Infragistics.Win.UltraWinGrid.UltraGridBand = O.DisplayLayout.Bands(2)
                    Band2.ColHeadersVisible = False
                    For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band2.Columns

                        oColumn.CellActivation = Win.UltraWinGrid.Activation.NoEdit

                        Select Case oColumn.Key.ToLower
                            Case "tx"
                                oColumn.CellAppearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.BackColor = HeaderFarbe

                                oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                oColumn.Hidden = True

                        End Select
                    Next

                    Dim Band3 As Infragistics.Win.UltraWinGrid.UltraGridBand = O.DisplayLayout.Bands(3)
                    Band3.ColHeadersVisible = False
                    For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band3.Columns

                        oColumn.CellActivation = Win.UltraWinGrid.Activation.NoEdit

                        Select Case oColumn.Key.ToLower
                            Case "tx"
                                oColumn.CellAppearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.BackColor = HeaderFarbe

                                oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = OZANZ_FARBE_H

                                oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                oColumn.Hidden = True

                        End Select
                    Next
                ElseIf G_OZST2 > 0 Then

                    'Ab hier für 2 Stufen
                    Dim Band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = O.DisplayLayout.Bands(1)
                    ' For two levels, Bands(1) and Bands(2) are styled.
                    Band1.ColHeadersVisible = False
                    For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band1.Columns

                        oColumn.CellActivation = Win.UltraWinGrid.Activation.NoEdit

                        Select Case oColumn.Key.ToLower
                            Case "tx"
                                oColumn.CellAppearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.BackColor = HeaderFarbe

                                oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                oColumn.Hidden = True

                        End Select
                    Next

                    Dim Band2 As Infragistics.Win.UltraWinGrid.UltraGridBand = O.DisplayLayout.Bands(2)
                    Band2.ColHeadersVisible = False
                    For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band2.Columns

                        oColumn.CellActivation = Win.UltraWinGrid.Activation.NoEdit

                        Select Case oColumn.Key.ToLower
                            Case "tx"
                                oColumn.CellAppearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.BackColor = HeaderFarbe

                                oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = OZANZ_FARBE_H

                                oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                oColumn.Hidden = True

                        End Select
                    Next
                ElseIf G_OZST1 > 0 Then

                    'Ab hier für 1 Stufen
                    Dim Band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = O.DisplayLayout.Bands(1)
                    ' For one level, only Bands(1) is styled.
                    Band1.ColHeadersVisible = False
                    For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band1.Columns

                        oColumn.CellActivation = Win.UltraWinGrid.Activation.NoEdit

                        Select Case oColumn.Key.ToLower
                            Case "tx"
                                oColumn.CellAppearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.BackColor = HeaderFarbe

                                oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                oColumn.Hidden = True

                        End Select
                    Next

                Else

                    'Ab hier für 0 Stufen
                    Dim Band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = O.DisplayLayout.Bands(1)
                    ' Even with no level counter above zero, Bands(1) is still indexed and styled,
                    ' so the bound data needs at least one child band here as well.
                    Band1.ColHeadersVisible = False
                    For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band1.Columns

                        oColumn.CellActivation = Win.UltraWinGrid.Activation.NoEdit

                        Select Case oColumn.Key.ToLower
                            Case "tx"
                                oColumn.CellAppearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.TextHAlign = Win.HAlign.Left
                                oColumn.Header.Appearance.BackColor = HeaderFarbe

                                oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                                oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                oColumn.Hidden = True

                        End Select
                    Next
                End If
                ' This status text is only reached when no exception occurred in the tree
                ' formatting.
                iBS_SetStatusText("Fertig...")
            Catch ex As Exception
                ' The exception is handed to Fehlermeldung together with the current stack trace.
                Dim FM As New Fehlermeldung(New StackTrace, ex)
                ' Leaving here skips GL.iBSTranslateGrid and OZANZ.Show at the end, unlike the
                ' Catch of the list branch, which falls through to them.
                Exit Sub
            End Try


        Else
            ' The list branch shows positions as a flat, single-band grid.
            iBS_SetStatusText("Aufbereiten Positionsanzeige...")
            ' Refresh repaints the form at once, so the status text set just before is visible
            ' while the layout is built.
            Me.Refresh()
            Try
                Dim Band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
                ' With one level, a single group "T1", and group headers hidden, all visible
                ' columns sit side by side on one row. The Groups list is cleared first, so a
                ' repeated InitializeLayout does not keep groups from an earlier run.
                Band1.LevelCount = 1
                Band1.Groups.Clear()
                Band1.GroupHeadersVisible = False
                Band1.Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns scales all visible columns to the grid width, so the widths
                ' below act as proportions. They total 70+70+40+190+70 = 440, so on an
                ' 880-pixel-wide grid each column is drawn about twice as wide.
                e.Layout.AutoFitStyle = Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                ' In contrast to tree mode, empty rows fill the space below the last position.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectorStyle = Win.HeaderStyle.Standard
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                Me.OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                Me.OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                Me.OZANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
                Me.OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                Me.OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue


                ' Each column is placed in group T1 at level 0 and made read-only. The key is
                ' compared in lower case, as in the tree branch.
                For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band1.Columns
                    oColumn.CellActivation = Win.UltraWinGrid.Activation.NoEdit
                    oColumn.Group = Band1.Groups.Item("T1")
                    Select Case oColumn.Key.ToLower
                        ' The position number is left aligned with a 70-pixel base width.
                        Case "droz"
                            oColumn.Header.Caption = "Position"
                            oColumn.Width = 70
                            oColumn.Header.Appearance.TextHAlign = Win.HAlign.Left
                            oColumn.Header.Appearance.BackColor = HeaderFarbe

                            oColumn.CellAppearance.TextHAlign = Win.HAlign.Left
                            oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = OZANZ_FARBE_H

                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0

                        ' The LV quantity is right aligned in both header and cells, so the digits
                        ' line up.
                        Case "lvm_"
                            oColumn.Header.Caption = "LV Menge"
                            oColumn.Width = 70
                            oColumn.Header.Appearance.TextHAlign = Win.HAlign.Right
                            oColumn.Header.Appearance.BackColor = HeaderFarbe

                            oColumn.CellAppearance.TextHAlign = Win.HAlign.Right
                            oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0

                        ' The unit column has the narrowest base width, 40.
                        Case "dim_"
                            oColumn.Header.Caption = "ME"
                            oColumn.Width = 40
                            oColumn.Header.Appearance.TextHAlign = Win.HAlign.Left
                            oColumn.Header.Appearance.BackColor = HeaderFarbe

                            oColumn.CellAppearance.TextHAlign = Win.HAlign.Left
                            oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0

                        ' The short text column gets the largest share of the width, 190 of 440.
                        Case "kurz"
                            oColumn.Header.Caption = "Kurztext"
                            oColumn.Width = 190
                            oColumn.Header.Appearance.TextHAlign = Win.HAlign.Left
                            oColumn.Header.Appearance.BackColor = HeaderFarbe

                            oColumn.CellAppearance.TextHAlign = Win.HAlign.Left
                            oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0

                        ' The unit price is right aligned like the quantity column.
                        Case "ep__"
                            oColumn.Header.Caption = "EP €"
                            oColumn.Width = 70
                            oColumn.Header.Appearance.TextHAlign = Win.HAlign.Right
                            oColumn.Header.Appearance.BackColor = HeaderFarbe

                            oColumn.CellAppearance.TextHAlign = Win.HAlign.Right
                            oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0

                        Case Else
                            ' Columns without one of the five keys are hidden, so the list shows
                            ' exactly these five columns.
                            oColumn.Hidden = True

                    End Select
                Next
                ' The counter gives the order DROZ 0, LVM_ 1, DIM_ 2, KURZ 3, EP__ 4, so
                ' reordering means moving these line pairs. The final increment is not read
                ' afterwards.
                Dim I As Integer
                I = 0
                ' Each of these five keys must exist in band 0. A lookup that fails leads to the
                ' Catch below, and the remaining positions are then not set.
                Band1.Columns("DROZ").Header.VisiblePosition = I
                I = I + 1
                Band1.Columns("LVM_").Header.VisiblePosition = I
                I = I + 1
                Band1.Columns("DIM_").Header.VisiblePosition = I
                I = I + 1
                Band1.Columns("KURZ").Header.VisiblePosition = I
                I = I + 1
                Band1.Columns("EP__").Header.VisiblePosition = I
                I = I + 1
            Catch ex As Exception
                ' The error is reported, and execution continues to translation and Show with
                ' whatever layout was applied so far.
                Dim FM As New Fehlermeldung(New StackTrace, ex)

            End Try

        End If

        ' Reached after the list branch in every case, and after the tree branch only when it
        ' finished without an exception.
        GL.iBSTranslateGrid(OZANZ)

        ' The grid is made visible only after its layout has been formatted.
        OZANZ.Show()

    End Sub
End Class
