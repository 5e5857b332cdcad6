' Sets up the OZANZ grid of the KAL370 form whenever its layout is initialized, and P_TRE picks
' one of two looks. With P_TRE set, the grid is a read-only tree. Band 0 and a number of child
' bands each show only their tx column. The depth comes from the first of G_OZST5 down to G_OZST1
' that is above zero, and a positive G_OZST5 only raises a message through ASK. Without P_TRE,
' band 0 becomes a flat position list of five fixed columns inside one group. Only a path that
' finishes without exception goes on to translate and show the grid.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Windows.Forms
Imports GL


Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when OZANZ initializes its layout. Each branch has its own Try. An exception is handed
    ''' to GL.Fehlermeldung, and Exit Sub then leaves at once, so iBSTranslateGrid and Show at the
    ''' end run only when the chosen branch completed.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        ' ===========================================================================================
        ' Die Grids für Stückliste / AVS Positionsanzeigen
        ' ===========================================================================================


        If P_TRE Then

            ' Set before the layout work so the user sees progress. The tree branch replaces it
            ' with "Fertig..." at its end, but only if no exception occurred on the way.
            iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")

            Try

                Dim dasGrid As CYLARIA.ENTW.iBS.iBSuGrid
                dasGrid = Nothing

                ' sender is converted to iBSuGrid implicitly. A sender of another type fails here,
                ' and the Catch below reports it and ends the method before the grid is translated
                ' or shown.
                dasGrid = sender

                ' Band 0 is the root level of the tree. Its column headers are hidden because only
                ' one text column per band stays visible.
                Dim oBand As UltraGridBand = dasGrid.DisplayLayout.Bands(0)
                oBand.ColHeadersVisible = False

                ' The band layout colours use the same OZANZ_FARBE_V and OZANZ_FARBE_H pair that
                ' each visible tx column gets below, so text and background match across the whole
                ' band.
                oBand.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                oBand.Layout.Appearance.BackColor = OZANZ_FARBE_H

                ' In tree mode no filler rows are drawn below the data, and scrolling ends once
                ' the last item is in view.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False

                ' ExtendLastColumn stretches the last visible column to the grid width. Each band
                ' keeps only tx visible, so that column always takes the full width.
                e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver


                ' Together with NoEdit on every column below, users can neither add, delete nor
                ' edit rows, and the tree is display-only.
                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False


                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                ' A click on a cell selects its whole row. With SelectTypeRow Single and
                ' MaxSelectedRows 1 further down, at most one row is selected at a time.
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

                ' CheckOnExpand shows expansion indicators without looking for child rows in
                ' advance. Whether a row really has children is settled only when it is expanded.
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True


                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent


                ' These assignments come after the Silver and Transparent values above, so the row
                ' and cell borders end up in BAR_Global.OZANZ_FARBE_H, the grid's background
                ' colour.
                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H

                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = UIElementBorderStyle.Solid

                ' BEGIN Aktive Zeileneinstellen
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent
                ' The same BAR_Global thickness is used for the selection overlay below, so the
                ' active cell and the selected row outline are drawn equally thick.
                e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                ' These settings go through the OZANZ field rather than e.Layout. The
                ' position-list branch repeats the same block, so a change here must be made there
                ' too.
                OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                OZANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                ' END Aktive Zeileneinstellen


                Dim cEnumerator As Infragistics.Win.UltraWinGrid.ColumnEnumerator = oBand.Columns.GetEnumerator
                ' Every column of band 0 becomes read-only. Keys are compared in lower case, so
                ' "TX" or "Tx" from the data source also matches, and every other column is
                ' hidden.
                While cEnumerator.MoveNext()
                    Dim k As UltraGridColumn = cEnumerator.Current
                    k.CellActivation = Activation.NoEdit

                    Select Case k.Key.ToLower
                        Case "tx"

                            ' Only band 0 clears the tx caption. The child bands below keep
                            ' theirs, but their headers are hidden anyway by ColHeadersVisible
                            ' False.
                            k.Header.Caption = ""

                            k.CellAppearance.TextHAlign = HAlign.Left
                            k.Header.Appearance.TextHAlign = HAlign.Left
                            k.Header.Appearance.BackColor = HeaderFarbe
                            k.CellAppearance.ForeColor = OZANZ_FARBE_V
                            k.CellAppearance.BackColor = OZANZ_FARBE_H
                            k.AllowRowFiltering = DefaultableBoolean.False
                        Case Else
                            k.Hidden = True
                    End Select

                End While

                ' The depth checks run from the deepest level down, and only the first one above
                ' zero is used, so their order matters. Example: G_OZST5 = 0, G_OZST4 = 0, G_OZST3
                ' = 2 skips the first two tests, takes the third branch and styles bands 1 to 3. A
                ' positive G_OZST5 styles no child band at all.
                If G_OZST5 > 0 Then
                    ' ASKText is rebuilt from empty so no entries from an earlier call carry over.
                    ' PutItemID then stores the keyed entries T0 to T5, B0 to B5 and BI, here a
                    ' two-line message and "OK" in B0, before ASK is called with DollarStatus
                    ' reset to 0.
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
                    DollarStatus = 0
                    ASK()
                ElseIf G_OZST4 > 0 Then
                    ' Bands(1) to Bands(4) are read by index, so the bound data must have at least
                    ' that many bands. If it has fewer, the index access fails, and the Catch ends
                    ' the method before translation and Show.
                    Dim chil1Band As UltraGridBand = dasGrid.DisplayLayout.Bands(1)
                    chil1Band.ColHeadersVisible = False
                    Dim cEnumerator4 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = chil1Band.Columns.GetEnumerator

                    ' Each child band gets the same rules as band 0: every column is read-only,
                    ' and only tx stays visible, left aligned in the OZANZ colours. The difference
                    ' is that its caption is left as it is.
                    While cEnumerator4.MoveNext()
                        Dim k As UltraGridColumn = cEnumerator4.Current
                        k.CellActivation = Activation.NoEdit

                        Select Case k.Key.ToLower
                            Case "tx"

                                k.CellAppearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.BackColor = HeaderFarbe
                                k.CellAppearance.ForeColor = OZANZ_FARBE_V
                                k.CellAppearance.BackColor = OZANZ_FARBE_H
                                k.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                k.Hidden = True
                        End Select

                    End While

                    ' The second child level is styled exactly like the first. Only the band index
                    ' and the enumerator variable change from block to block.
                    Dim chil2Band As UltraGridBand = dasGrid.DisplayLayout.Bands(2)
                    chil2Band.ColHeadersVisible = False
                    Dim cEnumerator5 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = chil2Band.Columns.GetEnumerator

                    While cEnumerator5.MoveNext()
                        Dim k As UltraGridColumn = cEnumerator5.Current
                        k.CellActivation = Activation.NoEdit

                        Select Case k.Key.ToLower
                            Case "tx"

                                k.CellAppearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.BackColor = HeaderFarbe
                                k.CellAppearance.ForeColor = OZANZ_FARBE_V
                                k.CellAppearance.BackColor = OZANZ_FARBE_H
                                k.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                k.Hidden = True
                        End Select

                    End While

                    ' The third child level is reached in this branch and in the G_OZST3 branch.
                    Dim chil3Band As UltraGridBand = dasGrid.DisplayLayout.Bands(3)
                    chil3Band.ColHeadersVisible = False
                    Dim cEnumerator6 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = chil3Band.Columns.GetEnumerator

                    While cEnumerator6.MoveNext()
                        Dim k As UltraGridColumn = cEnumerator6.Current
                        k.CellActivation = Activation.NoEdit

                        Select Case k.Key.ToLower
                            Case "tx"

                                k.CellAppearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.BackColor = HeaderFarbe
                                k.CellAppearance.ForeColor = OZANZ_FARBE_V
                                k.CellAppearance.BackColor = OZANZ_FARBE_H
                                k.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                k.Hidden = True
                        End Select

                    End While

                    ' The fourth child level is reached only in this branch, where G_OZST4 is the
                    ' deepest count above zero.
                    Dim chil4Band As UltraGridBand = dasGrid.DisplayLayout.Bands(4)
                    chil4Band.ColHeadersVisible = False
                    Dim cEnumerator7 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = chil4Band.Columns.GetEnumerator

                    While cEnumerator7.MoveNext()
                        Dim k As UltraGridColumn = cEnumerator7.Current
                        k.CellActivation = Activation.NoEdit

                        Select Case k.Key.ToLower
                            Case "tx"

                                k.CellAppearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.BackColor = HeaderFarbe
                                k.CellAppearance.ForeColor = OZANZ_FARBE_V
                                k.CellAppearance.BackColor = OZANZ_FARBE_H
                                k.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                k.Hidden = True
                        End Select

                    End While

                ElseIf G_OZST3 > 0 Then
                    ' Three levels: bands 1 to 3 are styled with the same column rules, and band 4
                    ' is not touched.
                    Dim chil1Band As UltraGridBand = dasGrid.DisplayLayout.Bands(1)
                    chil1Band.ColHeadersVisible = False
                    Dim cEnumerator4 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = chil1Band.Columns.GetEnumerator

                    While cEnumerator4.MoveNext()
                        Dim k As UltraGridColumn = cEnumerator4.Current
                        k.CellActivation = Activation.NoEdit

                        Select Case k.Key.ToLower
                            Case "tx"

                                k.CellAppearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.BackColor = HeaderFarbe
                                k.CellAppearance.ForeColor = OZANZ_FARBE_V
                                k.CellAppearance.BackColor = OZANZ_FARBE_H
                                k.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                k.Hidden = True
                        End Select

                    End While

                    Dim chil2Band As UltraGridBand = dasGrid.DisplayLayout.Bands(2)
                    chil2Band.ColHeadersVisible = False
                    Dim cEnumerator5 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = chil2Band.Columns.GetEnumerator

                    While cEnumerator5.MoveNext()
                        Dim k As UltraGridColumn = cEnumerator5.Current
                        k.CellActivation = Activation.NoEdit

                        Select Case k.Key.ToLower
                            Case "tx"

                                k.CellAppearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.BackColor = HeaderFarbe
                                k.CellAppearance.ForeColor = OZANZ_FARBE_V
                                k.CellAppearance.BackColor = OZANZ_FARBE_H
                                k.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                k.Hidden = True
                        End Select

                    End While

                    Dim chil3Band As UltraGridBand = dasGrid.DisplayLayout.Bands(3)
                    chil3Band.ColHeadersVisible = False
                    Dim cEnumerator6 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = chil3Band.Columns.GetEnumerator

                    While cEnumerator6.MoveNext()
                        Dim k As UltraGridColumn = cEnumerator6.Current
                        k.CellActivation = Activation.NoEdit

                        Select Case k.Key.ToLower
                            Case "tx"

                                k.CellAppearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.BackColor = HeaderFarbe
                                k.CellAppearance.ForeColor = OZANZ_FARBE_V
                                k.CellAppearance.BackColor = OZANZ_FARBE_H
                                k.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                k.Hidden = True
                        End Select

                    End While

                ElseIf G_OZST2 > 0 Then
                    ' Two levels: only bands 1 and 2 are styled.
                    Dim chil1Band As UltraGridBand = dasGrid.DisplayLayout.Bands(1)
                    chil1Band.ColHeadersVisible = False
                    Dim cEnumerator4 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = chil1Band.Columns.GetEnumerator

                    While cEnumerator4.MoveNext()
                        Dim k As UltraGridColumn = cEnumerator4.Current
                        k.CellActivation = Activation.NoEdit

                        Select Case k.Key.ToLower
                            Case "tx"

                                k.CellAppearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.BackColor = HeaderFarbe
                                k.CellAppearance.ForeColor = OZANZ_FARBE_V
                                k.CellAppearance.BackColor = OZANZ_FARBE_H
                                k.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                k.Hidden = True
                        End Select

                    End While


                    Dim chil2Band As UltraGridBand = dasGrid.DisplayLayout.Bands(2)
                    chil2Band.ColHeadersVisible = False
                    Dim cEnumerator5 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = chil2Band.Columns.GetEnumerator

                    While cEnumerator5.MoveNext()
                        Dim k As UltraGridColumn = cEnumerator5.Current
                        k.CellActivation = Activation.NoEdit

                        Select Case k.Key.ToLower
                            Case "tx"

                                k.CellAppearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.BackColor = HeaderFarbe
                                k.CellAppearance.ForeColor = OZANZ_FARBE_V
                                k.CellAppearance.BackColor = OZANZ_FARBE_H
                                k.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                k.Hidden = True
                        End Select

                    End While
                ElseIf G_OZST1 > 0 Then
                    ' One level: only band 1 is styled.
                    Dim chil1Band As UltraGridBand = dasGrid.DisplayLayout.Bands(1)
                    chil1Band.ColHeadersVisible = False
                    Dim cEnumerator4 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = chil1Band.Columns.GetEnumerator

                    While cEnumerator4.MoveNext()
                        Dim k As UltraGridColumn = cEnumerator4.Current
                        k.CellActivation = Activation.NoEdit

                        Select Case k.Key.ToLower
                            Case "tx"

                                k.CellAppearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.BackColor = HeaderFarbe
                                k.CellAppearance.ForeColor = OZANZ_FARBE_V
                                k.CellAppearance.BackColor = OZANZ_FARBE_H
                                k.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                k.Hidden = True
                        End Select

                    End While

                Else

                    ' When no level count is above zero, band 1 is still styled. Tree mode
                    ' therefore expects at least one child band in the data, or the Catch is hit.
                    Dim chil1Band As UltraGridBand = dasGrid.DisplayLayout.Bands(1)
                    chil1Band.ColHeadersVisible = False
                    Dim cEnumeratorx As Infragistics.Win.UltraWinGrid.ColumnEnumerator = chil1Band.Columns.GetEnumerator

                    While cEnumeratorx.MoveNext()
                        Dim k As UltraGridColumn = cEnumeratorx.Current
                        k.CellActivation = Activation.NoEdit

                        Select Case k.Key.ToLower
                            Case "tx"

                                k.CellAppearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.TextHAlign = HAlign.Left
                                k.Header.Appearance.BackColor = HeaderFarbe
                                k.CellAppearance.ForeColor = OZANZ_FARBE_V
                                k.CellAppearance.BackColor = OZANZ_FARBE_H
                                k.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                k.Hidden = True
                        End Select

                    End While
                End If
                ' Reached only when the branch finished. After an exception, the earlier status
                ' text stays on screen.
                iBS_SetStatusText("Fertig...")

            Catch ex As Exception
                ' The current stack trace and the exception are passed to GL.Fehlermeldung. Exit
                ' Sub then skips iBSTranslateGrid and Show for OZANZ.
                Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                Exit Sub
            End Try

        Else
            ' Unlike the tree branch, this branch sets no closing status text in this method.
            iBS_SetStatusText("Aufbereiten Positionsanzeige...")
            ' Refresh repaints the form right away, so the status text is visible while the layout
            ' below is built.
            Me.Refresh()
            Try

                ' Position-list mode uses a single level and puts every column into one group T1,
                ' so the five visible columns sit side by side in one row per position.
                Dim oBandOZANZ As UltraGridBand = e.Layout.Bands(0)
                oBandOZANZ.LevelCount = 1

                ' Clearing first means a repeated InitializeLayout starts with no groups. The Add
                ' of key T1 therefore never meets a group already holding that key.
                oBandOZANZ.Groups.Clear()
                oBandOZANZ.GroupHeadersVisible = False
                oBandOZANZ.Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns fits all visible columns to the grid width, so the widths set
                ' below act roughly as proportions. They add up to 70 + 70 + 40 + 190 + 70 = 440.
                ' On a grid about 880 pixels wide, each column would come out near double, with
                ' Kurztext around 380.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                ' Unlike the tree mode, empty rows fill the space below the last position.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True


                e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard


                ' BEGIN Aktive Zeileneinstellen
                e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                OZANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                ' END Aktive Zeileneinstellen

                Dim cEnumerator As Infragistics.Win.UltraWinGrid.ColumnEnumerator = oBandOZANZ.Columns.GetEnumerator


                ' Every column is made read-only before its key is checked, so hidden columns
                ' cannot be edited either.
                While cEnumerator.MoveNext()
                    Dim k As UltraGridColumn = cEnumerator.Current
                    k.CellActivation = Activation.NoEdit

                    ' Every column, hidden or not, is put into group T1. This relies on the Add
                    ' above; without it, Groups("T1") would find no group.
                    k.Group = oBandOZANZ.Groups("T1")

                    ' Five keys stay visible at level 0. droz, dim_ and kurz align left, while the
                    ' number columns lvm_ and ep__ align right in both header and cell. Any other
                    ' key is hidden.
                    Select Case k.Key.ToLower
                        Case "droz"
                            k.Header.Caption = "Position"
                            k.Width = 70

                            k.Header.Appearance.TextHAlign = HAlign.Left
                            k.Header.Appearance.BackColor = HeaderFarbe

                            k.CellAppearance.TextHAlign = HAlign.Left
                            k.CellAppearance.ForeColor = OZANZ_FARBE_V
                            k.CellAppearance.BackColor = OZANZ_FARBE_H
                            k.AllowRowFiltering = DefaultableBoolean.False

                            ' Level 0 is the only level, since LevelCount was set to 1 above.
                            k.Level = 0
                        Case "lvm_"
                            k.Header.Caption = "LV Menge"
                            k.Width = 70

                            k.Header.Appearance.TextHAlign = HAlign.Right
                            k.Header.Appearance.BackColor = HeaderFarbe

                            k.CellAppearance.TextHAlign = HAlign.Right
                            k.CellAppearance.ForeColor = OZANZ_FARBE_V
                            k.CellAppearance.BackColor = OZANZ_FARBE_H
                            k.AllowRowFiltering = DefaultableBoolean.False
                            k.Level = 0
                        Case "dim_"

                            k.Header.Caption = "ME"
                            k.Width = 40

                            k.Header.Appearance.TextHAlign = HAlign.Left
                            k.Header.Appearance.BackColor = HeaderFarbe

                            k.CellAppearance.TextHAlign = HAlign.Left
                            k.CellAppearance.ForeColor = OZANZ_FARBE_V
                            k.CellAppearance.BackColor = OZANZ_FARBE_H
                            k.AllowRowFiltering = DefaultableBoolean.False
                            k.Level = 0
                        Case "kurz"
                            k.Header.Caption = "Kurztext"
                            k.Width = 190

                            k.Header.Appearance.TextHAlign = HAlign.Left
                            k.Header.Appearance.BackColor = HeaderFarbe

                            k.CellAppearance.TextHAlign = HAlign.Left
                            k.CellAppearance.ForeColor = OZANZ_FARBE_V
                            k.CellAppearance.BackColor = OZANZ_FARBE_H
                            k.AllowRowFiltering = DefaultableBoolean.False
                            k.Level = 0
                        Case "ep__"
                            k.Header.Caption = "EP €"
                            k.Width = 70

                            k.Header.Appearance.TextHAlign = HAlign.Right
                            k.Header.Appearance.BackColor = HeaderFarbe

                            k.CellAppearance.TextHAlign = HAlign.Right
                            k.CellAppearance.ForeColor = OZANZ_FARBE_V
                            k.CellAppearance.BackColor = OZANZ_FARBE_H
                            k.AllowRowFiltering = DefaultableBoolean.False
                            k.Level = 0
                        Case Else
                            k.Hidden = True

                    End Select

                End While

                ' Visible positions are handed out in this order, with p running from 0 to 4. The
                ' columns therefore appear as Position, LV Menge, ME, Kurztext, EP € whatever
                ' their order in the data. These upper-case keys must exist in band 0, and a new
                ' column belongs in this sequence.
                Dim p As Integer = 0

                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = p
                p += 1
                e.Layout.Bands(0).Columns("LVM_").Header.VisiblePosition = p
                p += 1
                e.Layout.Bands(0).Columns("DIM_").Header.VisiblePosition = p
                p += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = p
                p += 1
                e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = p
                p += 1

            Catch ex As Exception
                Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                Exit Sub
            End Try
        End If

        ' Runs after either branch has set its captions, so iBSTranslateGrid receives the grid in
        ' its final layout. The grid is shown only after that.
        GL.iBSTranslate.iBSTranslateGrid(Me.OZANZ)
        Me.OZANZ.Show()

    End Sub


End Class
