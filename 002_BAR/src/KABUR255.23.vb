' Configures the columns and appearance of the OZANZ grid each time its layout is initialised, in
' one of two modes chosen by P_TRE. In tree mode, every band keeps only its "tx" column, and the
' number of child bands styled is chosen from the first of G_OZST5 down to G_OZST1 that is greater
' than zero. In position mode, the single band is set up as a flat, checkable list of six named
' columns in a fixed order. Both modes share the colour fields OZANZ_FARBE_V and OZANZ_FARBE_H and
' the header colour from BAR_Global. Translation and showing the grid run only when the chosen
' setup finishes without an exception.
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when the grid raises InitializeLayout, which happens after its data has been bound. It
    ''' reads the form-level flags P_TRE and G_OZST1 to G_OZST5, so these must be set before the
    ''' data source is assigned. Everything runs on the UI thread, so the status texts set here are
    ''' visible only once the form repaints.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

        ' P_TRE chooses between the tree view, where each child band shows one text column, and
        ' the flat position list in the Else part.
        If P_TRE Then
            iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")
            Try
                ' The sender is cast to the iBS grid type so that its bands can be reached through
                ' DisplayLayout; if sender is not an iBSuGrid, the cast throws and the Catch below
                ' handles it.
                Dim iBSOZANZ As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                iBSOZANZ = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                ' Band 0 holds the root level of the tree, and this setup runs in every tree case,
                ' including the level-5 message case.
                Dim OZband1 As UltraGridBand = iBSOZANZ.DisplayLayout.Bands(0)
                OZband1.ColHeadersVisible = False
                ' Band-level appearance gives the root rows the same foreground and background
                ' colours as the cells, so the tree reads as one block.
                OZband1.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                OZband1.Layout.Appearance.BackColor = OZANZ_FARBE_H

                ' Empty filler rows are hidden in tree mode, unlike the position list, which shows
                ' them.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                ' ScrollToLastItem lets the grid scroll until the last row is visible rather than
                ' leaving empty space below it.
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
                e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                ' Clicking any cell selects the whole row, and together with SelectTypeRow Single
                ' and MaxSelectedRows 1 below, at most one tree node is selected at a time.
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
                ' CheckOnExpand shows an expansion indicator only on rows that turn out to have
                ' children when they are expanded, so leaf nodes do not show a plus sign.
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent
                ' Row and cell borders end up in the background colour OZANZ_FARBE_H because that
                ' value is assigned after the Silver and Transparent colours, so grid lines blend
                ' into the cells.
                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = UIElementBorderStyle.InsetSoft
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent
                ' The active-cell border thickness and the selection overlay thickness both come
                ' from BAR_Global.ActiveCellBorderThickness, so the highlight matches the other
                ' grids that use that setting.
                e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                ' These settings go through the OZANZ field directly rather than through e.Layout,
                ' so they apply to that grid even when the event comes from another sender.
                OZANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
                OZANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                OZANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
                ' Walks every column of band 0. Each column becomes read-only, and only the one
                ' whose key is "tx" in any letter case stays visible.
                Dim spOZband1 As ColumnEnumerator = OZband1.Columns.GetEnumerator
                Do While spOZband1.MoveNext
                    Dim column1 As UltraGridColumn = spOZband1.Current
                    column1.CellActivation = Activation.NoEdit
                    ' The key is lowercased before matching, so keys such as "TX" or "Tx" also hit
                    ' the "tx" case.
                    Select Case column1.Key.ToLower
                        Case "tx"
                            ' The caption is cleared only for the root band; the child bands below
                            ' keep their captions, but their headers are hidden anyway.
                            column1.Header.Caption = ""
                            column1.CellAppearance.TextHAlign = HAlign.Left
                            column1.Header.Appearance.TextHAlign = HAlign.Left
                            column1.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            column1.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column1.CellAppearance.BackColor = OZANZ_FARBE_H
                            column1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ' Every other column of the root band is hidden, so a tree row shows only
                        ' its text.
                        Case Else
                            column1.Hidden = True
                    End Select
                Loop
                ' The G_OZST flags are checked from the highest level down, and the first one
                ' greater than zero decides how many child bands are styled. For example, G_OZST4
                ' = 2 and G_OZST3 = 1 take the level-4 branch, and G_OZST3 is never looked at.
                If G_OZST5 > 0 Then
                    ' At level 5 no child bands are styled. Instead a message is built in ASKText,
                    ' starting from an empty value, and shown through BAR_Subs.ASK.
                    BAR_Global.ASKText = ""
                    ' T0 to T5 carry the message lines. Here only the first two hold text, saying
                    ' that hierarchy level 5 is not yet supported and that the user should contact
                    ' their software advisor.
                    GL.UFModule.PutItemID(ASKText, "T0", "Stufenhierarchie 5 wird noch nicht unterstützt.")
                    GL.UFModule.PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater")
                    GL.UFModule.PutItemID(ASKText, "T2", "")
                    GL.UFModule.PutItemID(ASKText, "T3", "")
                    GL.UFModule.PutItemID(ASKText, "T4", "")
                    GL.UFModule.PutItemID(ASKText, "T5", "")
                    ' B0 to B5 carry the button captions, and only B0 gets a caption ("OK"), so a
                    ' single button is offered.
                    GL.UFModule.PutItemID(ASKText, "B0", "OK")
                    GL.UFModule.PutItemID(ASKText, "B1", "")
                    GL.UFModule.PutItemID(ASKText, "B2", "")
                    GL.UFModule.PutItemID(ASKText, "B3", "")
                    GL.UFModule.PutItemID(ASKText, "B4", "")
                    GL.UFModule.PutItemID(ASKText, "B5", "")
                    ' BI is given "I" as its value; ASK is the only code that reads it.
                    GL.UFModule.PutItemID(ASKText, "BI", "I")
                    ' DollarStatus is reset to 0 right before ASK is called, so ASK does not start
                    ' from a value left over from an earlier dialog.
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                ElseIf G_OZST4 > 0 Then
                    ' Each child band gets the same treatment as the root: headers hidden, columns
                    ' read-only, and only "tx" left visible with the shared colours.
                    Dim OZband2 As UltraGridBand = iBSOZANZ.DisplayLayout.Bands(1)
                    OZband2.ColHeadersVisible = False
                    Dim spOZband2 As ColumnEnumerator = OZband2.Columns.GetEnumerator
                    Do While spOZband2.MoveNext
                        Dim column2 As UltraGridColumn = spOZband2.Current
                        column2.CellActivation = Activation.NoEdit
                        Select Case column2.Key.ToLower
                            Case "tx"
                                column2.CellAppearance.TextHAlign = HAlign.Left
                                column2.Header.Appearance.TextHAlign = HAlign.Left
                                column2.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column2.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column2.CellAppearance.BackColor = OZANZ_FARBE_H
                                column2.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                column2.Hidden = True
                        End Select
                    Loop

                    ' Band 2 is the second child level and repeats the root-band column rules.
                    Dim OZband3 As UltraGridBand = iBSOZANZ.DisplayLayout.Bands(2)
                    OZband3.ColHeadersVisible = False
                    Dim spOZband3 As ColumnEnumerator = OZband3.Columns.GetEnumerator
                    Do While spOZband3.MoveNext
                        Dim column3 As UltraGridColumn = spOZband3.Current
                        column3.CellActivation = Activation.NoEdit
                        Select Case column3.Key.ToLower
                            Case "tx"
                                column3.CellAppearance.TextHAlign = HAlign.Left
                                column3.Header.Appearance.TextHAlign = HAlign.Left
                                column3.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column3.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column3.CellAppearance.BackColor = OZANZ_FARBE_H
                                column3.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                column3.Hidden = True
                        End Select
                    Loop

                    ' Band 3 is the third child level, with the same column rules.
                    Dim OZband4 As UltraGridBand = iBSOZANZ.DisplayLayout.Bands(3)
                    OZband4.ColHeadersVisible = False
                    Dim spOZband4 As ColumnEnumerator = OZband4.Columns.GetEnumerator
                    Do While spOZband4.MoveNext
                        Dim column4 As UltraGridColumn = spOZband4.Current
                        column4.CellActivation = Activation.NoEdit
                        Select Case column4.Key.ToLower
                            Case "tx"
                                column4.CellAppearance.TextHAlign = HAlign.Left
                                column4.Header.Appearance.TextHAlign = HAlign.Left
                                column4.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column4.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column4.CellAppearance.BackColor = OZANZ_FARBE_H
                                column4.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                column4.Hidden = True
                        End Select
                    Loop

                    ' Band 4 is the deepest level styled in the level-4 case, giving root band 0
                    ' plus four child bands.
                    Dim OZband5 As UltraGridBand = iBSOZANZ.DisplayLayout.Bands(4)
                    OZband5.ColHeadersVisible = False
                    Dim spOZband5 As ColumnEnumerator = OZband5.Columns.GetEnumerator
                    Do While spOZband5.MoveNext
                        Dim column5 As UltraGridColumn = spOZband5.Current
                        column5.CellActivation = Activation.NoEdit
                        Select Case column5.Key.ToLower
                            Case "tx"
                                column5.CellAppearance.TextHAlign = HAlign.Left
                                column5.Header.Appearance.TextHAlign = HAlign.Left
                                column5.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column5.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column5.CellAppearance.BackColor = OZANZ_FARBE_H
                                column5.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                column5.Hidden = True
                        End Select
                    Loop
                ElseIf G_OZST3 > 0 Then
                    ' Band 1 gets the shared "tx"-only setup, as in every tree branch.
                    Dim OZband2 As UltraGridBand = iBSOZANZ.DisplayLayout.Bands(1)
                    OZband2.ColHeadersVisible = False
                    Dim spOZband2 As ColumnEnumerator = OZband2.Columns.GetEnumerator
                    Do While spOZband2.MoveNext
                        Dim column2 As UltraGridColumn = spOZband2.Current
                        column2.CellActivation = Activation.NoEdit
                        Select Case column2.Key.ToLower
                            Case "tx"
                                column2.CellAppearance.TextHAlign = HAlign.Left
                                column2.Header.Appearance.TextHAlign = HAlign.Left
                                column2.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column2.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column2.CellAppearance.BackColor = OZANZ_FARBE_H
                                column2.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                column2.Hidden = True
                        End Select
                    Loop

                    ' Band 2 is the second child level of the level-3 tree.
                    Dim OZband3 As UltraGridBand = iBSOZANZ.DisplayLayout.Bands(2)
                    OZband3.ColHeadersVisible = False
                    Dim spOZband3 As ColumnEnumerator = OZband3.Columns.GetEnumerator
                    Do While spOZband3.MoveNext
                        Dim column3 As UltraGridColumn = spOZband3.Current
                        column3.CellActivation = Activation.NoEdit
                        Select Case column3.Key.ToLower
                            Case "tx"
                                column3.CellAppearance.TextHAlign = HAlign.Left
                                column3.Header.Appearance.TextHAlign = HAlign.Left
                                column3.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column3.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column3.CellAppearance.BackColor = OZANZ_FARBE_H
                                column3.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                column3.Hidden = True
                        End Select
                    Loop

                    ' Band 3 is the last band styled at level 3; any deeper band keeps the grid's
                    ' default layout.
                    Dim OZband4 As UltraGridBand = iBSOZANZ.DisplayLayout.Bands(3)
                    OZband4.ColHeadersVisible = False
                    Dim spOZband4 As ColumnEnumerator = OZband4.Columns.GetEnumerator
                    Do While spOZband4.MoveNext
                        Dim column4 As UltraGridColumn = spOZband4.Current
                        column4.CellActivation = Activation.NoEdit
                        Select Case column4.Key.ToLower
                            Case "tx"
                                column4.CellAppearance.TextHAlign = HAlign.Left
                                column4.Header.Appearance.TextHAlign = HAlign.Left
                                column4.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column4.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column4.CellAppearance.BackColor = OZANZ_FARBE_H
                                column4.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                column4.Hidden = True
                        End Select
                    Loop

                ElseIf G_OZST2 > 0 Then
                    Dim OZband2 As UltraGridBand = iBSOZANZ.DisplayLayout.Bands(1)
                    OZband2.ColHeadersVisible = False
                    Dim spOZband2 As ColumnEnumerator = OZband2.Columns.GetEnumerator
                    Do While spOZband2.MoveNext
                        Dim column2 As UltraGridColumn = spOZband2.Current
                        column2.CellActivation = Activation.NoEdit
                        Select Case column2.Key.ToLower
                            Case "tx"
                                column2.CellAppearance.TextHAlign = HAlign.Left
                                column2.Header.Appearance.TextHAlign = HAlign.Left
                                column2.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column2.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column2.CellAppearance.BackColor = OZANZ_FARBE_H
                                column2.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                column2.Hidden = True
                        End Select
                    Loop

                    ' Band 2 is the last child level styled at level 2.
                    Dim OZband3 As UltraGridBand = iBSOZANZ.DisplayLayout.Bands(2)
                    OZband3.ColHeadersVisible = False
                    Dim spOZband3 As ColumnEnumerator = OZband3.Columns.GetEnumerator
                    Do While spOZband3.MoveNext
                        Dim column3 As UltraGridColumn = spOZband3.Current
                        column3.CellActivation = Activation.NoEdit
                        Select Case column3.Key.ToLower
                            Case "tx"
                                column3.CellAppearance.TextHAlign = HAlign.Left
                                column3.Header.Appearance.TextHAlign = HAlign.Left
                                column3.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column3.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column3.CellAppearance.BackColor = OZANZ_FARBE_H
                                column3.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                column3.Hidden = True
                        End Select
                    Loop
                ElseIf G_OZST1 > 0 Then
                    Dim OZband2 As UltraGridBand = iBSOZANZ.DisplayLayout.Bands(1)
                    OZband2.ColHeadersVisible = False
                    Dim spOZband2 As ColumnEnumerator = OZband2.Columns.GetEnumerator
                    Do While spOZband2.MoveNext
                        Dim column2 As UltraGridColumn = spOZband2.Current
                        column2.CellActivation = Activation.NoEdit
                        Select Case column2.Key.ToLower
                            Case "tx"
                                column2.CellAppearance.TextHAlign = HAlign.Left
                                column2.Header.Appearance.TextHAlign = HAlign.Left
                                column2.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column2.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column2.CellAppearance.BackColor = OZANZ_FARBE_H
                                column2.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                column2.Hidden = True
                        End Select
                    Loop
                Else
                    ' If the bound data has only the root band, Bands(1) throws and the Catch ends
                    ' the method before translation and Show.
                    Dim OZband2 As UltraGridBand = iBSOZANZ.DisplayLayout.Bands(1)
                    OZband2.ColHeadersVisible = False
                    Dim spOZband2 As ColumnEnumerator = OZband2.Columns.GetEnumerator
                    Do While spOZband2.MoveNext
                        Dim column2 As UltraGridColumn = spOZband2.Current
                        column2.CellActivation = Activation.NoEdit
                        Select Case column2.Key.ToLower
                            Case "tx"
                                column2.CellAppearance.TextHAlign = HAlign.Left
                                column2.Header.Appearance.TextHAlign = HAlign.Left
                                column2.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column2.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column2.CellAppearance.BackColor = OZANZ_FARBE_H
                                column2.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Case Else
                                column2.Hidden = True
                        End Select
                    Loop
                End If
                ' This status is set only after the chosen branch has finished without an
                ' exception.
                iBS_SetStatusText("Fertig...")
            Catch ex As Exception
                ' The stack trace and the caught exception go to GL.Fehlermeldung, which is
                ' constructed for its effect; the object itself is not used afterwards.
                Dim st As New System.Diagnostics.StackTrace()
                Dim Fehl As New GL.Fehlermeldung(st, ex)
                ' Leaving here skips iBSTranslateGrid and Show at the end, so after a failed setup
                ' the grid is neither translated nor shown by this method.
                Exit Sub
            End Try
        Else
            ' Positionsanzeiger
            iBS_SetStatusText("Aufbereiten Positionsanzeige...")
            Refresh() 'sonst kommt Meldung auf Form und taucht nicht auf
            Try
                ' Position mode uses e.Layout, the layout being initialised, instead of the sender
                ' cast used in tree mode.
                Dim OZband1 As UltraGridBand = e.Layout.Bands(0)
                ' LevelCount 1 and a single group "T1" put every column on one row level inside
                ' one group. Clearing the groups first keeps a repeated InitializeLayout from
                ' failing to add a second "T1".
                OZband1.LevelCount = 1
                OZband1.Groups.Clear()
                ' The group header is hidden, so only the column headers are shown above the rows.
                OZband1.GroupHeadersVisible = False
                OZband1.Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns fits all visible columns into the grid's width, so the widths
                ' set below are starting sizes that the grid scales rather than exact pixel
                ' values.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                ' Empty rows are shown here to fill the list area below the last position, unlike
                ' the tree mode.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                ' Row selectors keep the standard header style in the position list.
                e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
                e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                OZANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
                OZANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                OZANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
                With OZband1
                    ' MARK is set up as a checkbox and placed in the group before the loop;
                    ' indexing by the "MARK" key throws if the bound data has no such column,
                    ' which leads to the Catch.
                    .Columns("MARK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                    .Columns("MARK").Group = .Groups("T1")
                    .Columns("MARK").Level = 0
                    ' Zaehler1 is used after the loop as a running visible position when the six
                    ' columns are put in order.
                    Dim Zaehler1 As Integer
                    ' Walks every column of the band, makes it read-only, and puts it into group
                    ' T1. The key then decides the caption, width, alignment and colours, and any
                    ' column not named below is hidden.
                    Dim spOZband1 As ColumnEnumerator = .Columns.GetEnumerator
                    Do While spOZband1.MoveNext
                        Dim column1 As UltraGridColumn = spOZband1.Current
                        ' NoEdit is set for every column first; the "mark" case below then
                        ' switches its own column back to editable, so the order of these two
                        ' assignments matters.
                        column1.CellActivation = Activation.NoEdit
                        column1.Group = .Groups("T1")
                        Select Case column1.Key.ToLower
                            ' The mark column has an image instead of a caption. Its tooltip says
                            ' that a marked position will be printed and can be toggled by mouse
                            ' click or space bar.
                            Case "mark"
                                column1.Header.Caption = ""
                                column1.Header.Appearance.Image = My.Resources.opts_16
                                column1.Header.Appearance.ImageHAlign = HAlign.Center
                                column1.Header.ToolTipText = "Aktiviert: Diese markierte Position wird gedruckt [Markieren: Mausklick oder Leertaste]."
                                column1.Header.Appearance.TextHAlign = HAlign.Center
                                column1.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column1.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                column1.Width = 20
                                ' AllowEdit makes only this checkbox column editable, so the user
                                ' can tick positions while all data columns stay read-only.
                                column1.CellActivation = Activation.AllowEdit
                                column1.CellAppearance.TextHAlign = HAlign.Left
                                column1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                column1.Level = 0
                                ' TabStop keeps the checkbox column reachable by keyboard, which
                                ' the space-bar toggling in the tooltip depends on.
                                column1.TabStop = True
                            Case "droz"
                                ' "droz" is shown with the caption "Position" and left aligned.
                                column1.Header.Caption = "Position"
                                column1.Width = 70
                                column1.Header.Appearance.TextHAlign = HAlign.Left
                                column1.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column1.CellAppearance.TextHAlign = HAlign.Left
                                column1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column1.CellAppearance.BackColor = OZANZ_FARBE_H
                                column1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                column1.Level = 0
                            Case "lvm_"
                                ' "lvm_" is right aligned in cells and header, as is "part" below.
                                column1.Header.Caption = "LV Menge"
                                column1.Width = 70
                                column1.Header.Appearance.TextHAlign = HAlign.Right
                                column1.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column1.CellAppearance.TextHAlign = HAlign.Right
                                column1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column1.CellAppearance.BackColor = OZANZ_FARBE_H
                                column1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                column1.Level = 0
                            Case "dim_"
                                column1.Header.Caption = "ME"
                                column1.Width = 40
                                column1.Header.Appearance.TextHAlign = HAlign.Left
                                column1.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column1.CellAppearance.TextHAlign = HAlign.Left
                                column1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column1.CellAppearance.BackColor = OZANZ_FARBE_H
                                ' "dim_" is one of only two columns, together with "part", where
                                ' row filtering is allowed; all other visible columns turn it off.
                                column1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                                column1.Level = 0
                            Case "kurz"
                                column1.Header.Caption = "Kurztext"
                                ' At 190 the short-text column is the widest starting width, so it
                                ' gets the largest share when ResizeAllColumns scales the columns.
                                column1.Width = 190
                                column1.Header.Appearance.TextHAlign = HAlign.Left
                                column1.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column1.CellAppearance.TextHAlign = HAlign.Left
                                column1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column1.CellAppearance.BackColor = OZANZ_FARBE_H
                                column1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                column1.Level = 0
                            Case "part"
                                column1.Header.Caption = "PA"
                                column1.Width = 70
                                column1.Header.Appearance.TextHAlign = HAlign.Right
                                column1.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                column1.CellAppearance.TextHAlign = HAlign.Right
                                column1.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column1.CellAppearance.BackColor = OZANZ_FARBE_H
                                ' Row filtering is allowed on "part" as well as on "dim_".
                                column1.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                                column1.Level = 0
                            ' Any column not named above stays in the data but is hidden.
                            Case Else
                                column1.Hidden = True
                        End Select
                    Loop
                    ' The counter restarts at zero, and each of the six columns below takes the
                    ' next value, giving MARK 0, DROZ 1, LVM_ 2, DIM_ 3, KURZ 4 and PART 5.
                    Zaehler1 = 0

                    ' Setting VisiblePosition explicitly fixes the left-to-right order no matter
                    ' in which order the data source delivers the columns.
                    e.Layout.Bands(0).Columns.Item("MARK").Header.VisiblePosition = Zaehler1
                    Zaehler1 = Zaehler1 + 1

                    e.Layout.Bands(0).Columns.Item("DROZ").Header.VisiblePosition = Zaehler1
                    Zaehler1 = Zaehler1 + 1

                    e.Layout.Bands(0).Columns.Item("LVM_").Header.VisiblePosition = Zaehler1
                    Zaehler1 = Zaehler1 + 1

                    e.Layout.Bands(0).Columns.Item("DIM_").Header.VisiblePosition = Zaehler1
                    Zaehler1 = Zaehler1 + 1

                    e.Layout.Bands(0).Columns.Item("KURZ").Header.VisiblePosition = Zaehler1
                    Zaehler1 = Zaehler1 + 1

                    ' PART gets position 5 and is the rightmost visible column.
                    e.Layout.Bands(0).Columns.Item("PART").Header.VisiblePosition = Zaehler1
                    Zaehler1 = Zaehler1 + 1

                End With
            Catch ex As Exception
                Dim st As New System.Diagnostics.StackTrace()
                Dim Fehl As New GL.Fehlermeldung(st, ex)
                Exit Sub
            End Try
        End If
        ' Grid texts are translated only after all captions have been set, so the translation
        ' works on the final headers; this runs only when no exception ended the method early.
        GL.iBSTranslate.iBSTranslateGrid(OZANZ)
        ' The grid is shown last, after layout and translation are complete.
        OZANZ.Show()
    End Sub

End Class
