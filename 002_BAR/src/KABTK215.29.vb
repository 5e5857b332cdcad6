' Sets up the layout of the GEANZ grid each time it initializes, in one of three modes chosen from
' form state. When gegru is set, the grid is a tree whose band 0 and band 1 show only the "bez"
' column. Otherwise, when getre is set, band 0 shows only "tx", and further bands are styled the
' same way as deep as the highest nonzero of gest3, gest2 or gest1 calls for. Otherwise the grid
' is a flat list of OZ, BZ and ME inside one group. After the getre and flat modes, the handler
' colors the active row in every LOANZ band, may load a stored GEANZ layout, and translates GEANZ;
' the gegru mode instead shows and translates GEANZ. An exception in any outer Try builds a
' GL.Fehlermeldung and returns, skipping every later step.
Option Explicit On
Option Strict On

Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors

Imports System.Diagnostics
Imports VS.ControlIO
Imports System.IO.StringReader
Imports System.IO.StringWriter

Partial Public Class KABTK215

    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when GEANZ's layout initializes, so gegru, getre and the gest counters must already
    ''' hold their final values when the data source is assigned. Since only GEANZ is handled,
    ''' sender, e.Layout and GEANZ.DisplayLayout all describe the same grid, which is why the code
    ''' mixes them freely.
    ''' </summary>
    Private Sub GEANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles GEANZ.InitializeLayout
        ' gegru mode: a two-level tree in which each band shows only its "bez" text.
        If gegru Then
            Try
                Dim GR As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                ' DirectCast throws if GEANZ is not an iBSuGrid; the Catch below then reports and
                ' returns before anything is shown.
                GR = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                Dim band0 As Infragistics.Win.UltraWinGrid.UltraGridBand = GR.DisplayLayout.Bands(0)

                ' With column headers hidden, each row reads as plain text in the two OZANZ colors
                ' set on the band next.
                band0.ColHeadersVisible = False
                band0.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                band0.Layout.Appearance.BackColor = OZANZ_FARBE_H

                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                ' ScrollToFill stops scrolling once the last row reaches the bottom, instead of
                ' scrolling the rows out of view.
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
                e.Layout.UseFixedHeaders = False

                ' With "bez" as the only visible column, ExtendLastColumn stretches it across the
                ' full grid width.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.None

                ' These Silver border colors are overwritten at the end of this block, so they
                ' never take effect.
                e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver

                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False

                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                ' Clicking any cell selects its whole row here, unlike the getre mode, which keeps
                ' the default click action.
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect


                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                ' HeaderStyle is assigned twice in this block; the later Standard value is the one
                ' that remains.
                e.Layout.Override.HeaderStyle = HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single
                e.Layout.Override.HeaderStyle = HeaderStyle.Standard
                ' CheckOnExpand shows an expansion indicator on each row until it is expanded,
                ' then drops it if the row has no children.
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True
                ' Of the three row-border assignments the last wins, so rows and cells end with
                ' borders in OZANZ_FARBE_H, the same as the cell background.
                e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                ' BorderStyle is also set twice; Solid is what remains.
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.StayInBand
                e.Layout.Override.RowSpacingAfter = -10

                ' Hot tracking is set on GEANZ.DisplayLayout, the same layout as e.Layout, so
                ' hovered cells turn dark blue on light blue.
                GEANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                GEANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                ' Keys are lower-cased before matching, so "BEZ" or "Bez" also match. Every column
                ' other than bez is hidden, and all of them become read-only.
                For Each column In band0.Columns
                    column.CellActivation = Activation.NoEdit
                    Select Case column.Key.ToLower
                        Case "bez"
                            ' The caption is blanked even though band headers are hidden, so
                            ' nothing shows if headers are turned back on.
                            column.Header.Caption = ""
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left


                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                            column.AllowRowFiltering = DefaultableBoolean.False
                        Case Else
                            column.Hidden = True
                    End Select
                Next

                ' Bands(1) must exist. Without a child relation the index throws, and the Catch
                ' returns before GEANZ is shown or translated.
                Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = GR.DisplayLayout.Bands(1)

                band1.ColHeadersVisible = False

                ' Band 1 gets the same read-only, bez-only treatment as band 0, except that its
                ' caption is left unchanged.
                For Each column In band1.Columns
                    column.CellActivation = Activation.NoEdit
                    Select Case column.Key.ToLower
                        Case "bez"
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe

                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                            column.AllowRowFiltering = DefaultableBoolean.False
                        Case Else
                            column.Hidden = True
                    End Select
                Next

            Catch ex As Exception
                ' A GL.Fehlermeldung is built from the current stack trace and the exception. The
                ' handler then returns, so Show and translation below are skipped.
                Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                Return
            End Try
            ' Reached only when every band was styled without an exception.
            GEANZ.Show()

            ' Translation runs after the layout is final. The gegru mode never touches LOANZ and
            ' never loads a stored layout.
            GL.iBSTranslate.iBSTranslateGrid(GEANZ)

        Else
            ' getre mode: the visible text column is "tx", and the number of styled bands depends
            ' on the gest counters.
            If getre Then
                Try
                    Dim GR As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                    GR = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                    Dim band0 As Infragistics.Win.UltraWinGrid.UltraGridBand = GR.DisplayLayout.Bands(0)

                    band0.ColHeadersVisible = False
                    band0.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                    band0.Layout.Appearance.BackColor = OZANZ_FARBE_H

                    e.Layout.EmptyRowSettings.ShowEmptyRows = False
                    e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
                    e.Layout.UseFixedHeaders = False

                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                    e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                    e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.None

                    e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                    e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver

                    e.Layout.Override.AllowAddNew = AllowAddNew.No
                    e.Layout.Override.AllowDelete = DefaultableBoolean.False

                    e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                    ' Cell clicks keep the default action here, rather than selecting the row as
                    ' in gegru mode.
                    e.Layout.Override.CellClickAction = CellClickAction.Default


                    e.Layout.Override.RowSelectors = DefaultableBoolean.False
                    e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                    e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                    e.Layout.Override.HeaderStyle = HeaderStyle.Default
                    e.Layout.Override.SelectTypeCell = SelectType.Single
                    e.Layout.Override.SelectTypeCol = SelectType.None
                    e.Layout.Override.SelectTypeRow = SelectType.Single
                    e.Layout.Override.HeaderStyle = HeaderStyle.Standard
                    e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                    e.Layout.GroupByBox.Hidden = True
                    e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Transparent
                    e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                    e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                    e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
                    e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                    e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.StayInBand
                    e.Layout.Override.RowSpacingAfter = -10

                    GEANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                    GEANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                    ' Band 0 shows only "tx", with a blank caption; every other column is hidden
                    ' and read-only.
                    For Each column In band0.Columns
                        column.CellActivation = Activation.NoEdit
                        Select Case column.Key.ToLower
                            Case "tx"
                                column.Header.Caption = ""
                                column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left


                                column.Header.Appearance.BackColor = HeaderFarbe
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                                column.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                column.Hidden = True
                        End Select
                    Next


                    ' The counters are tested deepest first, so the highest nonzero level decides
                    ' the depth. For example, gest3 = 0, gest2 = 4 and gest1 = 7 styles bands 1
                    ' and 2 and leaves band 3, if present, with default settings. When all three
                    ' are zero, only band 0 is styled.
                    If gest3 > 0 Then
                        Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = GR.DisplayLayout.Bands(1)

                        band1.ColHeadersVisible = False

                        For Each column In band1.Columns
                            column.CellActivation = Activation.NoEdit
                            Select Case column.Key.ToLower
                                Case "tx"
                                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    column.Header.Appearance.BackColor = HeaderFarbe

                                    column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    column.CellAppearance.BackColor = OZANZ_FARBE_H
                                    column.AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    column.Hidden = True
                            End Select
                        Next

                        ' When gest3 > 0, Bands(2) and Bands(3) must also exist, or the index
                        ' throws into the Catch below.
                        Dim band2 As Infragistics.Win.UltraWinGrid.UltraGridBand = GR.DisplayLayout.Bands(2)

                        band2.ColHeadersVisible = False

                        For Each column In band2.Columns
                            column.CellActivation = Activation.NoEdit
                            Select Case column.Key.ToLower
                                Case "tx"
                                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    column.Header.Appearance.BackColor = HeaderFarbe

                                    column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    column.CellAppearance.BackColor = OZANZ_FARBE_H
                                    column.AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    column.Hidden = True
                            End Select
                        Next

                        Dim band3 As Infragistics.Win.UltraWinGrid.UltraGridBand = GR.DisplayLayout.Bands(3)

                        band3.ColHeadersVisible = False

                        For Each column In band3.Columns
                            column.CellActivation = Activation.NoEdit
                            Select Case column.Key.ToLower
                                Case "tx"
                                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    column.Header.Appearance.BackColor = HeaderFarbe

                                    column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    column.CellAppearance.BackColor = OZANZ_FARBE_H
                                    column.AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    column.Hidden = True
                            End Select
                        Next


                    ElseIf gest2 > 0 Then
                        ' Two child levels: bands 1 and 2 get the tx-only layout.
                        Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = GR.DisplayLayout.Bands(1)

                        band1.ColHeadersVisible = False

                        For Each column In band1.Columns
                            column.CellActivation = Activation.NoEdit
                            Select Case column.Key.ToLower
                                Case "tx"
                                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    column.Header.Appearance.BackColor = HeaderFarbe

                                    column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    column.CellAppearance.BackColor = OZANZ_FARBE_H
                                    column.AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    column.Hidden = True
                            End Select
                        Next

                        Dim band2 As Infragistics.Win.UltraWinGrid.UltraGridBand = GR.DisplayLayout.Bands(2)

                        band2.ColHeadersVisible = False

                        For Each column In band2.Columns
                            column.CellActivation = Activation.NoEdit
                            Select Case column.Key.ToLower
                                Case "tx"
                                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    column.Header.Appearance.BackColor = HeaderFarbe

                                    column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    column.CellAppearance.BackColor = OZANZ_FARBE_H
                                    column.AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    column.Hidden = True
                            End Select
                        Next


                    ElseIf gest1 > 0 Then
                        ' One child level: only band 1 is styled.
                        Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = GR.DisplayLayout.Bands(1)

                        band1.ColHeadersVisible = False

                        For Each column In band1.Columns
                            column.CellActivation = Activation.NoEdit
                            Select Case column.Key.ToLower
                                Case "tx"
                                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    column.Header.Appearance.BackColor = HeaderFarbe

                                    column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    column.CellAppearance.BackColor = OZANZ_FARBE_H
                                    column.AllowRowFiltering = DefaultableBoolean.False
                                Case Else
                                    column.Hidden = True
                            End Select
                        Next
                    End If

                Catch ex As Exception
                    ' Same error path as in gegru mode. Returning here also skips the LOANZ
                    ' coloring, the layout load and the translation after this If.
                    Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                    Return
                End Try

            Else


                ' Flat mode: a single-band list of number, description and ME columns, all placed
                ' in one hidden group.
                Try
                    With e.Layout.Bands(0)
                        ' LevelCount 1 gives each record one row line, so every column sits on
                        ' level 0.
                        .LevelCount = 1
                        ' Existing groups and group-by columns are cleared first, so a repeated
                        ' initialization starts from nothing and can add "T1" again without a
                        ' duplicate key.
                        .Groups.Clear()
                        .ClearGroupByColumns()
                        .GroupHeadersVisible = False
                        .Groups.Add("T1")
                    End With
                    e.Layout.GroupByBox.Hidden = True

                    ' ResizeAllColumns scales all visible columns to fit the grid, so the widths
                    ' below act as ratios. For example, 50:190:30 in a grid about 540 pixels wide
                    ' comes out near 100, 380 and 60.
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                    ' Unlike the tree modes, empty rows fill the space below the data.
                    e.Layout.EmptyRowSettings.ShowEmptyRows = True

                    e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
                    ' Row selectors are visible here without row numbers, and the header shows the
                    ' docs_32 image.
                    e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                    e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
                    e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                    e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
                    ' Only one row can be selected at a time.
                    e.Layout.Override.MaxSelectedRows = 1
                    e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

                    GEANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                    GEANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                    For Each column In e.Layout.Bands(0).Columns
                        column.CellActivation = Activation.NoEdit
                        ' Every column, hidden ones included, joins group T1. Group headers are
                        ' hidden, so the group only holds the columns together.
                        column.Group = e.Layout.Bands(0).Groups("T1")

                        Select Case column.Key.ToLower
                            Case "oz"

                                column.Header.Caption = "Nummer"
                                ' Each visible column gets a German caption, a width ratio and the
                                ' OZANZ colors; the caption text is later passed through the grid
                                ' translation.
                                column.Width = 50
                                column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                column.Header.Appearance.BackColor = HeaderFarbe

                                column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H

                                column.AllowRowFiltering = DefaultableBoolean.False
                            Case "bz"
                                column.Header.Caption = "Bezeichnung"
                                column.Width = 190
                                column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                column.Header.Appearance.BackColor = HeaderFarbe

                                column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H

                                column.AllowRowFiltering = DefaultableBoolean.False
                                ' Level 0 is the only level allowed by LevelCount = 1; setting it
                                ' twice changes nothing.
                                column.Level = 0
                                column.Level = 0
                            Case "me"
                                column.Header.Caption = "ME"
                                column.Width = 30
                                column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                column.Header.Appearance.BackColor = HeaderFarbe

                                column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H

                                column.AllowRowFiltering = DefaultableBoolean.False
                                column.Level = 0

                                column.Level = 0
                            Case Else

                                ' Any column other than oz, bz and me stays hidden but still
                                ' belongs to T1.
                                column.Hidden = True

                        End Select
                    Next

                    ' This inner Try swallows errors, so a missing column stops the ordering at
                    ' that point. For example, if "BZ" is absent, OZ gets position 0, and ME is
                    ' not positioned while keeping its earlier place.
                    Try
                        Dim i As Integer = 0
                        ' The counter i fixes the left-to-right order OZ, BZ, ME at positions 0, 1
                        ' and 2.
                        e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = i
                        i += 1
                        e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = i
                        i += 1
                        e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = i
                        i += 1

                    Catch ex As Exception
                    End Try


                Catch ex As Exception
                    Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                    Return
                End Try
            End If

            ' Runs after both the getre and flat modes. The active-row colors of the LOANZ grid
            ' are refreshed each time GEANZ is initialized.
            Try
                With LOANZ.DisplayLayout
                    ' Every LOANZ band gets the same AKT_ZEILE colors, so the active row looks the
                    ' same at any depth.
                    For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In .Bands
                        With band.Override
                            .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                            .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                        End With
                    Next
                End With
            Catch ex As Exception
                ' A failure here returns before the stored layout is loaded and before GEANZ is
                ' translated.
                Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                Return
            End Try

            ' Called only when iBSLayoutVerwalten is set, and after all the defaults above.
            ' Whatever iBSLayoutLaden applies is therefore set after them.
            If GEANZ.iBSLayoutVerwalten Then GEANZ.iBSLayoutLaden()

            ' Translation comes last, after captions and any loaded layout are in place.
            GL.iBSTranslate.iBSTranslateGrid(GEANZ)

        End If
    End Sub

End Class
