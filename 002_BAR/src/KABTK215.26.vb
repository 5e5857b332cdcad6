' Sets up the look of the LOANZ grid each time its layout is initialized, picking one of three
' layouts from the form flags logru and lotre, with logru checked first. With logru set, bands 0
' and 1 show only their bez column as a headerless, read-only list, and the grid is shown straight
' away. With lotre set, band 0 and up to three child bands show only their tx column in the same
' way; how many child bands get this treatment depends on which of lost3, lost2 or lost1 is above
' zero. With neither flag set, band 0 becomes a flat table with the columns OZ, BZ, ME and EK in a
' fixed order. Every path ends by loading a saved layout when that is enabled and then translating
' the grid; any exception is passed to Fehlermeldung and ends the handler early.
Option Explicit On

Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.Global_Variablen
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when LOANZ raises InitializeLayout, so it fires again whenever the grid rebuilds its
    ''' layout, for example after a new data source is bound. All three branches write through
    ''' e.Layout. Only the lotre and flat branches reach the shared active-row colouring at the end,
    ''' while the logru branch does its own layout loading and translation inside its branch.
    ''' </summary>
    Private Sub LOANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles LOANZ.InitializeLayout

        ' logru takes priority: when it is true, lotre and the lost counters are never looked at.
        If logru Then
            Try
                ' Under Option Strict Off, sender is converted to iBSuGrid at run time. If sender
                ' is not that type, the cast throws and the catch below ends the handler.
                Dim USR_GRID As iBSuGrid = Nothing
                USR_GRID = sender

                ' Band 0 keeps its headers hidden, and its layout appearance uses the OZANZ
                ' foreground and background colours so the whole band matches the single visible
                ' column.
                Dim FLB0 As UltraGridBand = USR_GRID.DisplayLayout.Bands(0)
                FLB0.ColHeadersVisible = False
                FLB0.Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                FLB0.Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H

                ' These layout settings match the ones in the lotre branch line for line, so a
                ' change to one branch usually needs the same change in the other.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                ' HeaderStyle is assigned twice and only the last assignment counts, so the grid
                ' ends up with Standard headers.
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True
                ' The row border colour is set to Silver, then Transparent, then OZANZ_FARBE_H,
                ' and the cell border colour is set to Silver, then OZANZ_FARBE_H. The final
                ' values make borders blend into the cell background colour set for the visible
                ' columns.
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                ' Of the two border styles assigned here, Solid is the one that stays in effect.
                e.Layout.BorderStyle = UIElementBorderStyle.WindowsVista
                e.Layout.BorderStyle = UIElementBorderStyle.Solid

                ' With Adjacent vertical navigation, the up and down arrow keys move to the
                ' neighbouring row.
                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent

                e.Layout.Override.RowSpacingAfter = -10

                ' Hot-tracking colours mark the cell under the mouse pointer with dark blue text
                ' on a light blue background. They are set through LOANZ.DisplayLayout instead of
                ' e.Layout.
                LOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                LOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                Dim ctc As Infragistics.Win.UltraWinGrid.UltraGridColumn
                Dim cs As String

                ' The loop visits every column in band 0 and makes each one read-only. It then
                ' keeps exactly one column visible by comparing the lower-cased key.
                Dim cetc As Infragistics.Win.UltraWinGrid.ColumnEnumerator = FLB0.Columns.GetEnumerator

                Do While cetc.MoveNext

                    ctc = cetc.Current
                    ctc.CellActivation = Activation.NoEdit
                    ' Lower-casing makes the match case-insensitive. For example, a key "Bez"
                    ' becomes "bez" and stays visible, while a key "ID" becomes "id", falls into
                    ' Case Else and is hidden.
                    cs = ctc.Key.ToLower

                    Select Case cs

                        ' The caption is cleared even though column headers are already hidden for
                        ' this band, so no header text can appear if headers are turned back on.
                        Case "bez"
                            ctc.Header.Caption = ""
                            ctc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ctc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ctc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            ctc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            ctc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            ctc.AllowRowFiltering = DefaultableBoolean.False

                        ' Any column other than bez is hidden. A data source that adds columns
                        ' therefore adds nothing visible.
                        Case Else
                            ctc.Hidden = True


                    End Select

                Loop

                ' The second band is required here: the code indexes Bands(1) without checking how
                ' many bands exist. If that lookup fails, the exception goes to the catch below,
                ' which skips Show and the layout loading.
                Dim UG2 As Infragistics.Win.UltraWinGrid.UltraGridBand = USR_GRID.DisplayLayout.Bands(1)
                UG2.ColHeadersVisible = False

                Dim cetc2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = UG2.Columns.GetEnumerator

                Do While cetc2.MoveNext

                    ctc = cetc2.Current
                    ctc.CellActivation = Activation.NoEdit
                    cs = ctc.Key.ToLower

                    Select Case cs

                        ' Child rows are styled the same way as band 0, so parent and child lines
                        ' look alike. The only difference is that the empty caption is not set
                        ' here.
                        Case "bez"
                            ctc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ctc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ctc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            ctc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            ctc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            ctc.AllowRowFiltering = DefaultableBoolean.False

                        Case Else
                            ctc.Hidden = True


                    End Select

                Loop


            Catch ex As Exception

                ' Any failure in the setup is reported through Fehlermeldung with the current
                ' stack trace. Exit Sub then skips the Show, layout and translation steps that
                ' follow.
                Dim FME As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub

            End Try

            ' In this branch the grid is made visible before any saved layout is loaded and the
            ' texts are translated. This order runs only when the whole setup above succeeded.
            LOANZ.Show()
            If LOANZ.iBSLayoutVerwalten Then LOANZ.iBSLayoutLaden()
            iBSTranslate.iBSTranslateGrid(LOANZ)
        Else


            ' The lotre layout differs from the logru one in two ways: the visible column key is
            ' tx instead of bez, and the number of child bands styled depends on the lost
            ' counters.
            If lotre Then
                Try
                    Dim USR_GRID As iBSuGrid = Nothing
                    USR_GRID = sender

                    ' As in the logru branch, this line depends on sender being an iBSuGrid.
                    Dim FLB0 As UltraGridBand = USR_GRID.DisplayLayout.Bands(0)
                    FLB0.ColHeadersVisible = False
                    FLB0.Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                    FLB0.Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H

                    e.Layout.EmptyRowSettings.ShowEmptyRows = False
                    e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                    e.Layout.UseFixedHeaders = False
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                    e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
                    e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                    e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                    e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                    e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                    e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                    e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                    e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex
                    e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                    e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                    e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                    e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                    e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                    e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
                    e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                    e.Layout.GroupByBox.Hidden = True
                    e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                    e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                    e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                    e.Layout.BorderStyle = UIElementBorderStyle.WindowsVista
                    e.Layout.BorderStyle = UIElementBorderStyle.Solid
                    e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent

                    e.Layout.Override.RowSpacingAfter = -10

                    LOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    LOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                    Dim ctc As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Dim cs As String

                    ' Band 0 keeps only tx visible and makes every column read-only. The same
                    ' Select is repeated below for each child band.
                    Dim cetc As Infragistics.Win.UltraWinGrid.ColumnEnumerator = FLB0.Columns.GetEnumerator

                    Do While cetc.MoveNext

                        ctc = cetc.Current
                        ctc.CellActivation = Activation.NoEdit
                        cs = ctc.Key.ToLower

                        Select Case cs

                            Case "tx"
                                ctc.Header.Caption = ""
                                ctc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ctc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ctc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ctc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ctc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ctc.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                ctc.Hidden = True


                        End Select

                    Loop


                    ' The counters are checked from deepest to shallowest, and the first one above
                    ' zero decides. For example, with lost3 = 0, lost2 = 4 and lost1 = 7, bands 1
                    ' and 2 are styled. With all three at zero, only band 0 is styled, and any
                    ' deeper bands keep their default columns and headers.
                    If lost3 > 0 Then
                        Dim UG2 As Infragistics.Win.UltraWinGrid.UltraGridBand = USR_GRID.DisplayLayout.Bands(1)
                        UG2.ColHeadersVisible = False

                        Dim cetc2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = UG2.Columns.GetEnumerator

                        Do While cetc2.MoveNext

                            ctc = cetc2.Current
                            ctc.CellActivation = Activation.NoEdit
                            cs = ctc.Key.ToLower

                            Select Case cs

                                Case "tx"
                                    ctc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ctc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ctc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                    ctc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    ctc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                    ctc.AllowRowFiltering = DefaultableBoolean.False

                                Case Else
                                    ctc.Hidden = True


                            End Select

                        Loop

                        ' Band 2 is styled only on the lost3 path and on the lost2 path. If the
                        ' data has fewer bands than the counter implies, this lookup leads into
                        ' the catch.
                        Dim UG3 As Infragistics.Win.UltraWinGrid.UltraGridBand = USR_GRID.DisplayLayout.Bands(2)
                        UG3.ColHeadersVisible = False

                        Dim cetc3 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = UG3.Columns.GetEnumerator

                        Do While cetc3.MoveNext

                            ctc = cetc3.Current
                            ctc.CellActivation = Activation.NoEdit
                            cs = ctc.Key.ToLower

                            Select Case cs

                                Case "tx"
                                    ctc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ctc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ctc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                    ctc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    ctc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                    ctc.AllowRowFiltering = DefaultableBoolean.False

                                Case Else
                                    ctc.Hidden = True

                            End Select

                        Loop

                        ' Band 3 is the deepest band this handler touches, and only the lost3 path
                        ' reaches it.
                        Dim UG4 As Infragistics.Win.UltraWinGrid.UltraGridBand = USR_GRID.DisplayLayout.Bands(3)
                        UG4.ColHeadersVisible = False

                        Dim cetc4 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = UG4.Columns.GetEnumerator

                        Do While cetc4.MoveNext

                            ctc = cetc4.Current
                            ctc.CellActivation = Activation.NoEdit
                            cs = ctc.Key.ToLower

                            Select Case cs

                                Case "tx"
                                    ctc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ctc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ctc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                    ctc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    ctc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                    ctc.AllowRowFiltering = DefaultableBoolean.False

                                Case Else
                                    ctc.Hidden = True


                            End Select

                        Loop

                    ElseIf lost2 > 0 Then

                        ' The lost2 path styles bands 1 and 2 and leaves band 3 alone.
                        Dim UG2 As Infragistics.Win.UltraWinGrid.UltraGridBand = USR_GRID.DisplayLayout.Bands(1)
                        UG2.ColHeadersVisible = False

                        Dim cetc2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = UG2.Columns.GetEnumerator

                        Do While cetc2.MoveNext

                            ctc = cetc2.Current
                            ctc.CellActivation = Activation.NoEdit
                            cs = ctc.Key.ToLower

                            Select Case cs

                                Case "tx"
                                    ctc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ctc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ctc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                    ctc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    ctc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                    ctc.AllowRowFiltering = DefaultableBoolean.False

                                Case Else
                                    ctc.Hidden = True


                            End Select

                        Loop

                        ' This is the same tx-only setup applied to the third band.
                        Dim UG3 As Infragistics.Win.UltraWinGrid.UltraGridBand = USR_GRID.DisplayLayout.Bands(2)
                        UG3.ColHeadersVisible = False

                        Dim cetc3 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = UG3.Columns.GetEnumerator

                        Do While cetc3.MoveNext

                            ctc = cetc3.Current
                            ctc.CellActivation = Activation.NoEdit
                            cs = ctc.Key.ToLower

                            Select Case cs

                                Case "tx"
                                    ctc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ctc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ctc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                    ctc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    ctc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                    ctc.AllowRowFiltering = DefaultableBoolean.False

                                Case Else
                                    ctc.Hidden = True


                            End Select

                        Loop

                    ElseIf lost1 > 0 Then

                        ' When only lost1 is above zero, just the first child band is styled.
                        Dim UG2 As Infragistics.Win.UltraWinGrid.UltraGridBand = USR_GRID.DisplayLayout.Bands(1)
                        UG2.ColHeadersVisible = False

                        Dim cetc2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = UG2.Columns.GetEnumerator

                        Do While cetc2.MoveNext

                            ctc = cetc2.Current
                            ctc.CellActivation = Activation.NoEdit
                            cs = ctc.Key.ToLower

                            Select Case cs

                                Case "tx"
                                    ctc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ctc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    ctc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                    ctc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    ctc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                    ctc.AllowRowFiltering = DefaultableBoolean.False

                                Case Else
                                    ctc.Hidden = True


                            End Select

                        Loop

                    End If


                Catch ex As Exception

                    ' A failure while styling a band is reported and ends the handler. The
                    ' active-row colours and the layout loading after the If block are then
                    ' skipped.
                    Dim FME As New Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub

                End Try

            Else

                ' This branch is the fallback when neither logru nor lotre is set. It builds a
                ' single-level grouped table for band 0 and leaves the other bands unchanged.
                Try


                    ' Band 0 is taken from e.Layout instead of from sender, so this branch does
                    ' not depend on the cast used above.
                    Dim FLB0 As UltraGridBand = e.Layout.Bands(0)
                    FLB0.LevelCount = 1
                    ' Groups and group-by columns are cleared before T1 is added. Without this, a
                    ' repeated InitializeLayout would try to add a second group with the same key.
                    FLB0.Groups.Clear()
                    FLB0.ClearGroupByColumns()
                    FLB0.GroupHeadersVisible = False
                    ' T1 must exist before the column loop, because every column is assigned to
                    ' FLB0.Groups("T1"). With group headers hidden, the group only arranges the
                    ' columns on one level.
                    FLB0.Groups.Add("T1")
                    e.Layout.GroupByBox.Hidden = True
                    ' ResizeAllColumns scales the column widths set below to fill the grid, so
                    ' they act as proportions. For example, 50, 190, 30 and 50 add up to 320,
                    ' which gives BZ about 59 percent of the width.
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                    ' Unlike the other two branches, this one shows empty rows and row selectors,
                    ' so the table keeps its full height even with few rows.
                    e.Layout.EmptyRowSettings.ShowEmptyRows = True
                    e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                    e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                    e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
                    e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                    e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                    ' Row selection is limited to a single row at a time.
                    e.Layout.Override.MaxSelectedRows = 1
                    e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

                    LOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    LOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                    Dim i As Integer
                    Dim ctc As Infragistics.Win.UltraWinGrid.UltraGridColumn
                    Dim cs As String

                    Dim cetc As Infragistics.Win.UltraWinGrid.ColumnEnumerator = FLB0.Columns.GetEnumerator

                    Do While cetc.MoveNext

                        ctc = cetc.Current
                        ctc.CellActivation = Activation.NoEdit
                        ' Every column is put into T1 before its key is checked. Hidden columns
                        ' are therefore also members of the group.
                        ctc.Group = FLB0.Groups("T1")
                        cs = ctc.Key.ToLower

                        Select Case cs
                            ' The OZ, BZ and ME columns are left-aligned with fixed captions. The
                            ' captions are set before iBSTranslateGrid runs at the end of the
                            ' handler.
                            Case "oz"
                                ctc.Header.Caption = "Nummer"
                                ctc.Width = 50
                                ctc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ctc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ctc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ctc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ctc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ctc.AllowRowFiltering = DefaultableBoolean.False

                            Case "bz"
                                ctc.Header.Caption = "Bezeichnung"
                                ctc.Width = 190
                                ctc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ctc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ctc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ctc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ctc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ctc.AllowRowFiltering = DefaultableBoolean.False
                                ctc.Level = 0
                                ctc.Level = 0

                            Case "me"
                                ctc.Header.Caption = "ME"
                                ctc.Width = 30
                                ctc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ctc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ctc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ctc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ctc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ctc.AllowRowFiltering = DefaultableBoolean.False
                                ctc.Level = 0
                                ctc.Level = 0

                            ' EK is the only column aligned to the right, in both the header and
                            ' the cells.
                            Case "ek"
                                ctc.Header.Caption = "Ansatz h"
                                ctc.Width = 50
                                ctc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                ctc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                ctc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                ctc.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                ctc.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                ctc.AllowRowFiltering = DefaultableBoolean.False
                                ctc.Level = 0

                            ' Any column other than OZ, BZ, ME or EK is hidden, so only these four
                            ' ever show.
                            Case Else
                                ctc.Hidden = True


                        End Select

                    Loop

                    ' The counter assigns the visible positions in sequence: OZ 0, BZ 1, ME 2, EK
                    ' 3. This order holds whatever order the data source delivers the columns in.
                    ' If any of the four keys is missing, the lookup throws and the catch takes
                    ' over.
                    i = 0

                    e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = i
                    i += 1
                    e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = i
                    i += 1
                    e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = i
                    i += 1
                    e.Layout.Bands(0).Columns("EK").Header.VisiblePosition = i
                    i += 1

                Catch ex As Exception

                    ' A failure in the flat setup is reported here, and the handler returns before
                    ' the active-row colours are applied.
                    Dim FME As New Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub

                End Try

            End If

            ' This loop runs after the lotre and flat setups only. It walks every band of LOANZ,
            ' including bands those setups did not touch, and gives each one the same active-row
            ' colours.
            Try
                Dim B1 As BandEnumerator = LOANZ.DisplayLayout.Bands.GetEnumerator

                Do While B1.MoveNext
                    Dim b As UltraGridBand = B1.Current

                    Dim O As UltraGridOverride = b.Override

                    ' The colours are set on each band's own Override, so they apply per band, not
                    ' through the layout-wide Override used above.
                    O.ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                    O.ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                Loop

            Catch ex As Exception

                ' If colouring a band fails, the failure is reported and the layout loading and
                ' translation below are skipped.
                Dim FME As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub

            End Try

            ' A saved layout is loaded only when iBSLayoutVerwalten is true, and only after all
            ' the settings above have been made. Translation of the grid is always the last step.
            If LOANZ.iBSLayoutVerwalten Then LOANZ.iBSLayoutLaden()
            iBSTranslate.iBSTranslateGrid(LOANZ)

        End If

    End Sub

End Class
