' Configures the TLANZ grid each time it initialises its layout, choosing one of three
' arrangements from form-level flags. If tlgru is set, parent rows show only a caption and one
' child band shows number, description, unit, hours and price columns. If instead tltre is set,
' only the text column is shown in band 0 and in one, two or three child bands, depending on
' tlst1, tlst2 and tlst3. Otherwise a flat single band shows number, description, unit and cost.
' Outside the group branch, which returns early, the handler then colours the active row in every
' band, loads a stored layout when layout management is on, and translates the grid captions.
Imports VB = Microsoft.VisualBasic
Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.FormattedLinkLabel
Imports Infragistics.Shared
Imports Infragistics.Win.Misc
Imports System.Data.OleDb
Imports BAR.DataTableExtensions

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when TLANZ binds data and builds its layout, so everything here must be set again on
    ''' each rebind. The branches test tlgru first and then tltre, so tlgru wins if both are True.
    ''' Every branch hides any column it does not name, so a new field in the data source stays
    ''' invisible until it gets its own Case.
    ''' </summary>
    Private Sub TLANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles TLANZ.InitializeLayout
        ' Running counter for column display order, restarted at 0 before each sequence of
        ' VisiblePosition assignments.
        Dim i As Integer

        ' Group mode expects at least two bands: band 0 holds the group captions and band 1 the
        ' item rows under each group.
        If tlgru = True Then                              ' nach Gruppe

            Try
                ' The sender is cast to the framework's grid type to reach its DisplayLayout; if
                ' the cast fails, the Catch below reports it and the handler stops.
                Dim iBSug As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                iBSug = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                ' Band 0 is the parent level; turning off its column headers makes each parent row
                ' read as a plain group title.
                Dim iBSugr As UltraGridBand = iBSug.DisplayLayout.Bands(0)
                iBSugr.ColHeadersVisible = False
                iBSugr.Layout.Appearance.ForeColor = OZANZ_FARBE_V                  'Farben grid für tablayout
                iBSugr.Layout.Appearance.BackColor = OZANZ_FARBE_H
                ' Several of the following properties are set twice in this block (HeaderStyle,
                ' row and cell border colours, BorderStyle), and only the last assignment of each
                ' takes effect.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                ' Band 1 setup below replaces this with ResizeAllColumns, so ExtendLastColumn does
                ' not stay in effect.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                ' Rows cannot be added, deleted or edited, because every visible column below also
                ' gets Activation.NoEdit, so the grid is display-only.
                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.HeaderStyle = HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single
                e.Layout.Override.HeaderStyle = HeaderStyle.Standard

                ' With CheckOnExpand, an expansion indicator is only shown after expanding reveals
                ' whether the row has children.
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True
                ' Transparent is overwritten on the next line; the final row and cell border
                ' colour equals the parent background colour OZANZ_FARBE_H, so borders blend into
                ' the rows.
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H

                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = UIElementBorderStyle.Solid
                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent

                ' A negative spacing after each row is applied to every band through the
                ' layout-wide Override.
                e.Layout.Override.RowSpacingAfter = -10

                ' Hot-track colours are set only in this group branch; the text and flat modes
                ' keep the grid defaults.
                TLANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                TLANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                ' The Select compares lower-cased keys, so a column named BEZ, Bez or bez matches
                ' the same Case.
                For Each col As UltraGridColumn In iBSugr.Columns
                    col.CellActivation = Activation.NoEdit
                    Select Case col.Key.ToLower
                        Case "bez"
                            col.Header.Caption = ""
                            ' TextHAlign uses the HAlign values 1 = left, 2 = centre, 3 = right.
                            col.CellAppearance.TextHAlign = 1
                            col.Header.Appearance.TextHAlign = 1
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False
                        Case Else
                            ' Every band 0 column other than the description is hidden, so a
                            ' parent row shows a single text cell.
                            col.Hidden = True
                    End Select
                Next

                ' Accessing Bands(1) assumes the bound data has a child relation; without it the
                ' indexer throws and the Catch ends the handler before positions, layout loading
                ' and translation.
                Dim iBSugr1 As UltraGridBand = iBSug.DisplayLayout.Bands(1)
                iBSugr1.ColHeadersVisible = True
                ' With ResizeAllColumns the widths below act as proportions of the grid width. For
                ' example, band 1 widths 20+60+20+30+30 = 160, so the description takes 60/160,
                ' about 37.5 percent.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                ' Child rows keep their headers visible, so each group shows captioned item
                ' columns under its title row.
                For Each col As UltraGridColumn In iBSugr1.Columns
                    col.CellActivation = Activation.NoEdit

                    Select Case col.Key.ToLower
                        Case "tnr"
                            col.Header.Caption = "Nr."
                            col.Width = 20
                            col.CellAppearance.TextHAlign = 1                           'Alignment left
                            col.Header.Appearance.TextHAlign = 1
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V2
                            col.CellAppearance.BackColor = EKANZ_FARBE_H2
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case "bez"
                            col.Header.Caption = "Bezeichnung"
                            col.Width = 60
                            col.CellAppearance.TextHAlign = 1                           'Alignment left
                            col.Header.Appearance.TextHAlign = 1
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V2
                            col.CellAppearance.BackColor = EKANZ_FARBE_H2
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case "dim"
                            col.Header.Caption = "ME"
                            col.Width = 20
                            col.CellAppearance.TextHAlign = 1                           'Alignment left
                            col.Header.Appearance.TextHAlign = 1
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V2
                            col.CellAppearance.BackColor = EKANZ_FARBE_H2
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case "std"
                            col.Header.Caption = "h"
                            col.Width = 30
                            col.CellAppearance.TextHAlign = 3                           'Alignment right
                            ' Numeric columns (hours, price) right-align their cells but centre
                            ' their headers (value 2).
                            col.Header.Appearance.TextHAlign = 2
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V2
                            col.CellAppearance.BackColor = EKANZ_FARBE_H2
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case "kos"
                            col.Header.Caption = "Preis €"
                            col.Width = 30
                            col.CellAppearance.TextHAlign = 3                           'Alignment right
                            col.Header.Appearance.TextHAlign = 2
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V2
                            col.CellAppearance.BackColor = EKANZ_FARBE_H2
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case Else
                            col.Hidden = True
                    End Select

                Next
            Catch ex As Exception
                ' A StackTrace is captured here in the handler and passed together with the
                ' exception to the form's error-message class; Exit Sub then skips the column
                ' ordering, layout loading and translation steps.
                Dim stackTrace As New StackTrace()
                Dim fm As New GL.Fehlermeldung(stackTrace, ex)
                Exit Sub
            End Try

            ' Display order is set explicitly after the Try, TNR=0, BEZ=1, DIM=2, STD=3, KOS=4.
            ' These lookups sit outside the Try, so a missing column key here is not caught by
            ' this handler.
            i = 0

            e.Layout.Bands(1).Columns("TNR").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(1).Columns("BEZ").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(1).Columns("DIM").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(1).Columns("STD").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(1).Columns("KOS").Header.VisiblePosition = i
            i = i + 1

            ' Only this branch calls Show on the grid before loading a stored layout.
            TLANZ.Show()
            ' The stored layout is loaded after the code-set captions, widths and positions, so
            ' whatever it contains is applied on top of them.
            If TLANZ.iBSLayoutVerwalten = True Then TLANZ.iBSLayoutLaden()

            '   Translation der Grid-Captions
            GL.iBSTranslate.iBSTranslateGrid(TLANZ)                'Ständig translaten
            ' Leaving here means the active-row colours applied after the If block are never set
            ' in group mode.
            Exit Sub

        ElseIf tltre = True Then                'nach Texten

            ' Text mode shows only the column keyed TX at every level, with no headers, so the
            ' grid reads as an indented text tree.
            Try
                Dim iBSug As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                iBSug = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                ' Band 0 is styled the same way as in group mode; only the visible column key
                ' differs.
                Dim iBSugr As UltraGridBand = iBSug.DisplayLayout.Bands(0)
                iBSugr.ColHeadersVisible = False
                iBSugr.Layout.Appearance.ForeColor = OZANZ_FARBE_V                  'Farben grid für tablayout
                iBSugr.Layout.Appearance.BackColor = OZANZ_FARBE_H
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.HeaderStyle = HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single
                e.Layout.Override.HeaderStyle = HeaderStyle.Standard

                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand

                e.Layout.GroupByBox.Hidden = True
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H

                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = UIElementBorderStyle.Solid
                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent

                e.Layout.Override.RowSpacingAfter = -10

                ' Any band 0 column other than TX is hidden.
                For Each col As UltraGridColumn In iBSugr.Columns
                    col.CellActivation = Activation.NoEdit
                    Select Case col.Key.ToLower
                        Case "tx"
                            col.Header.Caption = ""
                            col.CellAppearance.TextHAlign = 1
                            col.Header.Appearance.TextHAlign = 1
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False
                        Case Else
                            col.Hidden = True
                    End Select
                Next

                ' The level counts are checked from deepest to shallowest, so tlst3 > 0 styles
                ' bands 1 to 3 even if tlst2 or tlst1 are also set. Bands deeper than the chosen
                ' level keep their default columns and headers.
                If tlst3 > 0 Then
                    ' Child bands keep the TX column visible; unlike band 0, no caption is
                    ' assigned to it, but its header is hidden anyway.
                    Dim iBSugr1 As UltraGridBand = iBSug.DisplayLayout.Bands(1)
                    iBSugr1.ColHeadersVisible = False

                    For Each col As UltraGridColumn In iBSugr1.Columns
                        col.CellActivation = Activation.NoEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = 1
                                col.Header.Appearance.TextHAlign = 1
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    ' Bands(2) is only read when the count tested above is positive, so shallower
                    ' data does not reach these indices.
                    Dim iBSugr2 As UltraGridBand = iBSug.DisplayLayout.Bands(2)
                    iBSugr2.ColHeadersVisible = False

                    For Each col As UltraGridColumn In iBSugr2.Columns
                        col.CellActivation = Activation.NoEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = 1
                                col.Header.Appearance.TextHAlign = 1
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next


                    ' Third child level, configured only when tlst3 > 0, which is the deepest
                    ' arrangement this handler styles.
                    Dim iBSugr3 As UltraGridBand = iBSug.DisplayLayout.Bands(3)
                    iBSugr3.ColHeadersVisible = False

                    For Each col As UltraGridColumn In iBSugr3.Columns
                        col.CellActivation = Activation.NoEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = 1
                                col.Header.Appearance.TextHAlign = 1
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next
                ElseIf tlst2 > 0 Then
                    ' With tlst2 > 0 (and tlst3 not positive) two child levels are styled,
                    ' repeating the same TX-only pattern for bands 1 and 2.
                    Dim iBSugr1 As UltraGridBand = iBSug.DisplayLayout.Bands(1)
                    iBSugr1.ColHeadersVisible = False

                    For Each col As UltraGridColumn In iBSugr1.Columns
                        col.CellActivation = Activation.NoEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = 1
                                col.Header.Appearance.TextHAlign = 1
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    Dim iBSugr2 As UltraGridBand = iBSug.DisplayLayout.Bands(2)
                    iBSugr2.ColHeadersVisible = False

                    For Each col As UltraGridColumn In iBSugr2.Columns
                        col.CellActivation = Activation.NoEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = 1
                                col.Header.Appearance.TextHAlign = 1
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                ElseIf tlst1 > 0 Then
                    ' With only tlst1 > 0 a single child level is styled; if all three counts are
                    ' zero or less, only band 0 is configured.
                    Dim iBSugr1 As UltraGridBand = iBSug.DisplayLayout.Bands(1)
                    iBSugr1.ColHeadersVisible = False

                    For Each col As UltraGridColumn In iBSugr1.Columns
                        col.CellActivation = Activation.NoEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = 1
                                col.Header.Appearance.TextHAlign = 1
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next
                End If

            Catch ex As Exception
                ' Same reporting as in the group branch; Exit Sub also skips the active-row
                ' colours, layout load and translation.
                Dim stackTrace As New StackTrace()
                Dim fm As New GL.Fehlermeldung(stackTrace, ex)
                Exit Sub
            End Try

        Else

            ' Flat mode shows one band with all rows, arranged in a single column group so that
            ' the band's LevelCount and column Level values control the row layout.
            Try
                '----- Spaltendefinition, wenn alles angezeigt wird  ----------
                Dim iBSugr As UltraGridBand = e.Layout.Bands(0)

                ' LevelCount 1 keeps each record on one visual line; the Level = 0 assignments
                ' below put the visible columns on that line.
                iBSugr.LevelCount = 1
                ' Clearing groups and group-by columns first means a repeated initialisation
                ' starts empty, so adding the group T1 does not create a second one.
                iBSugr.Groups.Clear()
                iBSugr.ClearGroupByColumns()
                iBSugr.GroupHeadersVisible = False
                iBSugr.Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                ' Unlike the other two modes, empty rows are drawn to fill the grid area below the
                ' data.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                e.Layout.Override.CellClickAction = CellClickAction.RowSelect   'Gesamte Reihe wird selektiert
                e.Layout.Override.RowSelectors = DefaultableBoolean.True        'Der Pfeil am Zeilenanfang wird angezeigt
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' Single selection: row selectors are shown, a click selects the whole row, and at
                ' most one row can be selected at a time.
                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.ShowInkButton = ShowInkButton.Always

                ' Every column, including those hidden below, is assigned to group T1, because
                ' columns must belong to a group once the band uses groups.
                For Each col As UltraGridColumn In iBSugr.Columns
                    col.CellActivation = Activation.NoEdit
                    col.Group = iBSugr.Groups("T1")

                    Select Case col.Key.ToLower
                        Case "oz"
                            col.Header.Caption = "Nummer"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = 1     '1= left; 3 = right
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = 1
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False
                        Case "bz"
                            col.Header.Caption = "Bezeichnung"
                            ' Widths again act as proportions under ResizeAllColumns: 50+190+30+50
                            ' = 320, so the description gets 190/320, about 59 percent of the
                            ' width.
                            col.Width = 190
                            col.Header.Appearance.TextHAlign = 1     '1= left; 3 = right
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = 1
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.Level = 0
                        Case "me"
                            col.Header.Caption = "ME"
                            col.Width = 30
                            col.Header.Appearance.TextHAlign = 1     '1= left; 3 = right
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = 1
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.Level = 0
                        Case "ek"
                            col.Header.Caption = "Kosten €"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = 3     '1= left; 3 = right
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = 3
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        Case Else
                            ' Any band 0 column other than OZ, BZ, ME and EK is hidden in flat
                            ' mode.
                            col.Hidden = True
                    End Select
                Next

                ' Order is OZ=0, BZ=1, ME=2, EK=3. These lookups sit inside the Try, so a missing
                ' key is reported and the rest of the handler is skipped.
                i = 0

                e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("EK").Header.VisiblePosition = i
                i = i + 1
            Catch ex As Exception
                Dim stackTrace As New StackTrace()
                Dim fm As New GL.Fehlermeldung(stackTrace, ex)
                Exit Sub
            End Try

        End If

        ' Reached only from the text and flat branches; the active-row colours are applied to
        ' every band currently in the layout, however many the chosen mode configured.
        Try
            For Each iBSugr3 As UltraGridBand In TLANZ.DisplayLayout.Bands
                With iBSugr3.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next
        Catch ex As Exception
            Dim stackTrace As New StackTrace()
            Dim fm As New GL.Fehlermeldung(stackTrace, ex)
            Exit Sub
        End Try

        ' The stored layout is loaded after all code-set properties, so it is applied last;
        ' translation then runs on the resulting captions.
        If TLANZ.iBSLayoutVerwalten = True Then TLANZ.iBSLayoutLaden()

        '   Translation der Grid-Captions
        GL.iBSTranslate.iBSTranslateGrid(TLANZ)                'Ständig translaten

    End Sub

End Class
