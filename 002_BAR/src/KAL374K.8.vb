' Sets up the OZANZ grid's layout each time it initialises, in one of two modes chosen by P_TRE.
' In tree mode each band shows only its tx column, disabled and coloured with OZANZ_FARBE_V and
' OZANZ_FARBE_H. The highest nonzero stage flag, checked from G_OZST5 down to G_OZST1, decides how
' many child bands below band 0 get the same treatment; stage 5 only raises a message. In position
' mode band 0 becomes one group with five visible columns in a fixed order, and every other column
' is hidden. Both modes report progress through iBS_SetStatusText and, on success, end by passing
' the grid to iBSTranslateGrid and showing it; any exception goes to GL.Fehlermeldung and ends the
' handler early.
Imports CYLARIA.ENTW.iBS
Imports iTALWindowsControls
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports GL
Imports EntityLayer
Imports Microsoft.Office.Interop
Imports Infragistics.Win.UltraWinGrid
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports Infragistics.Win
Imports Infragistics.Documents.Excel
Imports combit.ListLabel27

Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Events"

#Region "OZANZ - Ozan Abbuchungsstatistik"

    ''' <summary>
    ''' Runs when OZANZ's layout is initialised. It handles only OZANZ, so sender, mygrid and OZANZ
    ''' all refer to the same grid, which lets both branches mix e.Layout, mygrid and
    ''' OZANZ.DisplayLayout.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

        ' P_TRE chooses the mode. True builds the multi-band tree view that shows only tx text;
        ' False builds the flat position list on band 0.
        If P_TRE = True Then
            iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")

            Try

                ' If sender is not an iBSuGrid the cast throws, and the Catch below ends the
                ' handler.
                Dim mygrid As iBSuGrid = Nothing
                mygrid = CType(sender, iBSuGrid)
                ' Band 0 is the root level. Its headers are hidden because it shows a single
                ' untitled tx column.
                Dim band As UltraGridBand = mygrid.DisplayLayout.Bands.Item(0)
                band.ColHeadersVisible = False

                '...Farben zuweisen
                band.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                band.Layout.Appearance.BackColor = OZANZ_FARBE_H

                ' Empty rows are off here, unlike in the position branch, so the tree ends at its
                ' last real node. ScrollToLastItem stops scrolling once the last row is in view.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                ' ExtendLastColumn stretches the last visible column, which in every band is tx,
                ' because all other columns are hidden below.
                e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False

                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
                e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                ' Clicking selects the whole row. Together with single row selection and
                ' MaxSelectedRows = 1 further down, this keeps at most one node selected at a
                ' time.
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.ListIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.HeaderStyle = HeaderStyle.Default
                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single
                e.Layout.Override.HeaderStyle = HeaderStyle.Standard
                ' CheckOnExpand shows the expansion indicator up front and only checks for child
                ' rows when a node is actually expanded.
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True
                e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Transparent

                ' These two lines set the border colours that are actually shown, since they run
                ' after the Silver and Transparent values set above. Row and cell borders
                ' therefore match the OZANZ_FARBE_H background.
                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H

                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                ' Solid is the border style in effect, because it overwrites TwoColor on the line
                ' before.
                e.Layout.BorderStyle = UIElementBorderStyle.Solid

                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.BeginArea

                ' The same ActiveCellBorderThickness value is used for the selection overlay
                ' below, so the active-cell frame and the selection frame have the same width.
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = System.Drawing.Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = System.Drawing.Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = System.Drawing.Color.Blue

                ' OZANZ.DisplayLayout is the same layout as e.Layout here. The overlay and
                ' hot-track colours are repeated unchanged in the position branch, so a change to
                ' one should be mirrored in the other.
                OZANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
                OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                OZANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                '...alle Spalten ohne tiefere Struktur trimmen
                Dim column As UltraGridColumn
                ' Band 0: every column is made non-activatable, only tx stays visible, and any
                ' other key is hidden.
                For Each column In band.Columns

                    column.CellActivation = Activation.Disabled

                    ' Keys are lower-cased before comparing, so TX, Tx and tx all count as the
                    ' text column.
                    Select Case column.Key.ToLower

                        Case "tx"
                            ' Only band 0 blanks the tx caption. Child bands keep theirs, although
                            ' their headers are hidden as well.
                            column.Header.Caption = ""
                            column.CellAppearance.TextHAlign = HAlign.Left
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                            column.AllowRowFiltering = DefaultableBoolean.False
                        Case Else
                            column.Hidden = True
                    End Select
                Next

                ' Stage flags are checked from 5 down to 1, so the deepest nonzero stage wins.
                ' Example: with G_OZST5 = 0, G_OZST4 = 0 and G_OZST3 = 2, bands 1 to 3 are styled.
                ' Every child band index used must exist in the bound data; otherwise Bands.Item
                ' throws and the Catch ends the handler before the grid is translated and shown.
                If G_OZST5 > 0 Then

                    ' ASKText is reset before PutItemID fills in text entries T0 to T5, button
                    ' entries B0 to B5 and BI, so the message is built from an empty start.
                    ASKText = ""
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
                    '...Blinken? 
                    DollarStatus = 0
                    ' In this case no child band is styled after the message. Execution then
                    ' continues to the status text, the translation and Show as usual.
                    ASK()


                ElseIf G_OZST4 > 0 Then

                    ' Four-stage tree: bands 1 to 4 each get the same treatment as band 0, with tx
                    ' visible and disabled and everything else hidden. The four blocks differ only
                    ' in band index, so a styling change must be made in each of them.
                    Dim band1 As UltraGridBand = mygrid.DisplayLayout.Bands.Item(1)
                    band1.ColHeadersVisible = False

                    Dim c1 As UltraGridColumn
                    For Each c1 In band1.Columns

                        c1.CellActivation = Activation.Disabled

                        Select Case c1.Key.ToLower
                            Case "tx"
                                c1.CellAppearance.TextHAlign = HAlign.Left
                                c1.Header.Appearance.TextHAlign = HAlign.Left
                                c1.Header.Appearance.BackColor = HeaderFarbe
                                c1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c1.CellAppearance.BackColor = OZANZ_FARBE_H
                                c1.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                c1.Hidden = True
                        End Select
                    Next

                    Dim band2 As UltraGridBand = mygrid.DisplayLayout.Bands.Item(2)
                    band2.ColHeadersVisible = False

                    Dim c2 As UltraGridColumn
                    For Each c2 In band2.Columns

                        c2.CellActivation = Activation.Disabled

                        Select Case c2.Key.ToLower
                            Case "tx"
                                c2.CellAppearance.TextHAlign = HAlign.Left
                                c2.Header.Appearance.TextHAlign = HAlign.Left
                                c2.Header.Appearance.BackColor = HeaderFarbe
                                c2.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c2.CellAppearance.BackColor = OZANZ_FARBE_H
                                c2.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                c2.Hidden = True
                        End Select
                    Next

                    Dim band3 As UltraGridBand = mygrid.DisplayLayout.Bands.Item(3)
                    band3.ColHeadersVisible = False

                    Dim c3 As UltraGridColumn
                    For Each c3 In band3.Columns

                        c3.CellActivation = Activation.Disabled

                        Select Case c3.Key.ToLower
                            Case "tx"
                                c3.CellAppearance.TextHAlign = HAlign.Left
                                c3.Header.Appearance.TextHAlign = HAlign.Left
                                c3.Header.Appearance.BackColor = HeaderFarbe
                                c3.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c3.CellAppearance.BackColor = OZANZ_FARBE_H
                                c3.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                c3.Hidden = True
                        End Select
                    Next

                    Dim band4 As UltraGridBand = mygrid.DisplayLayout.Bands.Item(4)
                    band4.ColHeadersVisible = False

                    Dim c4 As UltraGridColumn
                    For Each c4 In band4.Columns

                        c4.CellActivation = Activation.Disabled

                        Select Case c4.Key.ToLower
                            Case "tx"
                                c4.CellAppearance.TextHAlign = HAlign.Left
                                c4.Header.Appearance.TextHAlign = HAlign.Left
                                c4.Header.Appearance.BackColor = HeaderFarbe
                                c4.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c4.CellAppearance.BackColor = OZANZ_FARBE_H
                                c4.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                c4.Hidden = True
                        End Select
                    Next

                ElseIf G_OZST3 > 0 Then

                    ' Three-stage tree: the same per-band styling for bands 1 to 3.
                    Dim band1 As UltraGridBand = mygrid.DisplayLayout.Bands.Item(1)
                    band1.ColHeadersVisible = False

                    Dim c1 As UltraGridColumn
                    For Each c1 In band1.Columns

                        c1.CellActivation = Activation.Disabled

                        Select Case c1.Key.ToLower
                            Case "tx"
                                c1.CellAppearance.TextHAlign = HAlign.Left
                                c1.Header.Appearance.TextHAlign = HAlign.Left
                                c1.Header.Appearance.BackColor = HeaderFarbe
                                c1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c1.CellAppearance.BackColor = OZANZ_FARBE_H
                                c1.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                c1.Hidden = True

                        End Select
                    Next

                    Dim band2 As UltraGridBand = mygrid.DisplayLayout.Bands.Item(2)
                    band2.ColHeadersVisible = False

                    Dim c2 As UltraGridColumn
                    For Each c2 In band2.Columns

                        c2.CellActivation = Activation.Disabled

                        Select Case c2.Key.ToLower
                            Case "tx"
                                c2.CellAppearance.TextHAlign = HAlign.Left
                                c2.Header.Appearance.TextHAlign = HAlign.Left
                                c2.Header.Appearance.BackColor = HeaderFarbe
                                c2.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c2.CellAppearance.BackColor = OZANZ_FARBE_H
                                c2.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                c2.Hidden = True

                        End Select
                    Next

                    Dim band3 As UltraGridBand = mygrid.DisplayLayout.Bands.Item(3)
                    band3.ColHeadersVisible = False

                    Dim c3 As UltraGridColumn
                    For Each c3 In band3.Columns

                        c3.CellActivation = Activation.Disabled
                        Select Case c3.Key.ToLower
                            Case "tx"
                                c3.CellAppearance.TextHAlign = HAlign.Left
                                c3.Header.Appearance.TextHAlign = HAlign.Left
                                c3.Header.Appearance.BackColor = HeaderFarbe
                                c3.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c3.CellAppearance.BackColor = OZANZ_FARBE_H
                                c3.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                c3.Hidden = True

                        End Select
                    Next

                ElseIf G_OZST2 > 0 Then

                    ' Two-stage tree: the same per-band styling for bands 1 and 2.
                    Dim band1 As UltraGridBand = mygrid.DisplayLayout.Bands.Item(1)
                    band1.ColHeadersVisible = False

                    Dim c1 As UltraGridColumn
                    For Each c1 In band1.Columns

                        c1.CellActivation = Activation.Disabled

                        Select Case c1.Key.ToLower
                            Case "tx"
                                c1.CellAppearance.TextHAlign = HAlign.Left
                                c1.Header.Appearance.TextHAlign = HAlign.Left
                                c1.Header.Appearance.BackColor = HeaderFarbe
                                c1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c1.CellAppearance.BackColor = OZANZ_FARBE_H
                                c1.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                c1.Hidden = True
                        End Select
                    Next

                    Dim band2 As UltraGridBand = mygrid.DisplayLayout.Bands.Item(2)
                    band2.ColHeadersVisible = False

                    Dim c2 As UltraGridColumn
                    For Each c2 In band2.Columns

                        c2.CellActivation = Activation.Disabled
                        Select Case c2.Key.ToLower
                            Case "tx"
                                c2.CellAppearance.TextHAlign = HAlign.Left
                                c2.Header.Appearance.TextHAlign = HAlign.Left
                                c2.Header.Appearance.BackColor = HeaderFarbe
                                c2.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c2.CellAppearance.BackColor = OZANZ_FARBE_H
                                c2.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                c2.Hidden = True

                        End Select
                    Next

                ElseIf G_OZST1 > 0 Then
                    ' One-stage tree: only band 1 is styled.
                    Dim band1 As UltraGridBand = mygrid.DisplayLayout.Bands.Item(1)
                    band1.ColHeadersVisible = False
                    Dim c1 As UltraGridColumn
                    For Each c1 In band1.Columns
                        c1.CellActivation = Activation.Disabled
                        Select Case c1.Key.ToLower
                            Case "tx"
                                c1.CellAppearance.TextHAlign = HAlign.Left
                                c1.Header.Appearance.TextHAlign = HAlign.Left
                                c1.Header.Appearance.BackColor = HeaderFarbe
                                c1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c1.CellAppearance.BackColor = OZANZ_FARBE_H
                                c1.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                c1.Hidden = True
                        End Select
                    Next
                Else
                    ' With every stage flag at zero or below, band 1 is still styled. The tree
                    ' view therefore always requires at least one child band in the data.
                    Dim band1 As UltraGridBand = mygrid.DisplayLayout.Bands.Item(1)
                    band1.ColHeadersVisible = False

                    Dim c1 As UltraGridColumn
                    For Each c1 In band1.Columns
                        c1.CellActivation = Activation.Disabled
                        Select Case c1.Key.ToLower
                            Case "tx"
                                c1.CellAppearance.TextHAlign = HAlign.Left
                                c1.Header.Appearance.TextHAlign = HAlign.Left
                                c1.Header.Appearance.BackColor = HeaderFarbe
                                c1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                c1.CellAppearance.BackColor = OZANZ_FARBE_H
                                c1.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                c1.Hidden = True
                        End Select
                    Next
                End If

                ' Reached only when the tree branch finished without an exception.
                iBS_SetStatusText("Fertig...")

            Catch ex As Exception
                ' Any failure here, such as a failed cast of sender or a missing band index, is
                ' passed with the current stack trace to GL.Fehlermeldung. Exit Sub then skips
                ' iBSTranslateGrid and Show at the end of the handler.
                Dim objFehler = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try

        Else
            iBS_SetStatusText("Aufbereiten Positionsanzeige...")
            ' Forces the form to repaint before the layout work starts.
            Me.Refresh()
            Try
                Dim band As UltraGridBand = e.Layout.Bands(0)
                ' A single row level with one group makes group mode place all visible columns
                ' side by side on one line.
                band.LevelCount = 1
                ' Groups are cleared before T1 is added, so a repeated initialisation rebuilds the
                ' one group instead of adding to earlier ones.
                band.Groups.Clear()
                band.GroupHeadersVisible = False
                ' Every column in band 0, hidden ones included, is assigned to this group in the
                ' loop below.
                Dim ebene_0 As UltraGridGroup = band.Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                '...breite Autofit ?
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                ' Empty rows are shown in this mode and fill the space below the last position.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard

                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = System.Drawing.Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = System.Drawing.Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = System.Drawing.Color.Blue

                OZANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
                OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                OZANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                '...alle Spalten ohne tiefere Struktur trimmen
                Dim Column As UltraGridColumn
                ' Five keys are kept and captioned, and any other column is hidden. Text-like
                ' columns (position, unit, short text) align left; the quantity and price columns
                ' align right.
                For Each Column In band.Columns
                    Column.CellActivation = Activation.Disabled
                    Column.Group = ebene_0
                    ' Keys are compared lower-case, so a data column named DROZ matches the case
                    ' droz.
                    Select Case Column.Key.ToLower
                        Case "droz"
                            Column.Header.Caption = "Position"
                            Column.Width = 70
                            Column.Header.Appearance.TextHAlign = HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            ' Level 0 puts the column in the only row level created by LevelCount
                            ' = 1 above.
                            Column.Level = 0

                        Case "lvm_"
                            Column.Header.Caption = "LV Menge"
                            Column.Width = 70
                            Column.Header.Appearance.TextHAlign = HAlign.Right
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Right
                            Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        Case "dim_"
                            Column.Header.Caption = "ME"
                            Column.Width = 40
                            Column.Header.Appearance.TextHAlign = HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        Case "kurz"
                            Column.Header.Caption = "Kurztext"
                            Column.Width = 190
                            Column.Header.Appearance.TextHAlign = HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        ' The caption carries the euro sign. No number format is set here, so the
                        ' value shows as the bound data supplies it, right-aligned.
                        Case "ep__"
                            Column.Header.Caption = "EP €"
                            Column.Width = 70
                            Column.Header.Appearance.TextHAlign = HAlign.Right
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Right
                            Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        ' Hidden columns remain in group T1 because the group is assigned before
                        ' this Select; they are simply not displayed.
                        Case Else
                            Column.Hidden = True
                    End Select
                Next

                ' Fixes the left-to-right order regardless of the data's column order: DROZ 0,
                ' LVM_ 1, DIM_ 2, KURZ 3, EP__ 4. Each lookup requires the column to exist in band
                ' 0; otherwise the exception goes to the Catch and the grid is neither translated
                ' nor shown.
                Dim iCOL As Integer = 0
                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = iCOL
                iCOL = iCOL + 1
                e.Layout.Bands(0).Columns("LVM_").Header.VisiblePosition = iCOL
                iCOL = iCOL + 1
                e.Layout.Bands(0).Columns("DIM_").Header.VisiblePosition = iCOL
                iCOL = iCOL + 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = iCOL
                iCOL = iCOL + 1
                e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = iCOL
                iCOL = iCOL + 1

            Catch ex As Exception
                ' The same error path as in the tree branch: the exception and stack trace go to
                ' GL.Fehlermeldung, and Exit Sub skips the translation and Show below.
                Dim objFehler = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' Reached only when the chosen branch finished without an exception, so translation runs
        ' after all captions and visibility settings are in place.
        iBSTranslateGrid(OZANZ)
        ' Show is the final step, so the grid becomes visible only once its layout is complete.
        OZANZ.Show()

    End Sub

#End Region

#End Region


End Class
