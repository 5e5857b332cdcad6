' Sets up the MAANZ grid each time it raises InitializeLayout, picking one of three display styles
' from form state. When MAGru is set, band 0 rows show only a description, and their band 1 child
' rows show seven labelled columns in a fixed order. Otherwise, when MATre is set, the grid
' becomes a text tree. Its depth comes from whichever of MAsT3, MASt2 and MASt1 is first greater
' than zero, and every band shows only its "tx" column. Otherwise band 0 is set up as a flat list
' with row selectors, a filter UI and a header that shows the row count of dtKASMAT. Each style
' ends by calling iBSLayoutLaden when iBSLayoutVerwalten is true and then iBSTranslateGrid, unless
' a catch block has already returned.
Imports GL
Imports GL.iBSVariable

Partial Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs whenever MAANZ raises InitializeLayout, so all settings below are applied again on each
    ''' such event, not only once.
    ''' </summary>
    Private Sub MAANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles MAANZ.InitializeLayout

        ' t1 is a running visible-position counter used only by the MAGru branch. Each assignment
        ' further down takes the current value and then increments it.
        Dim t1 As Integer

        ' MAGru is tested before MATre. When both are set, the grouped view is built and MATre is
        ' never consulted.
        If MAGru Then

            Try
                Dim BANZ As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                ' BANZ is sender, implicitly converted to iBSuGrid. Through the Handles clause
                ' this is MAANZ, so BANZ and MAANZ name the same grid here. A sender of another
                ' type would throw inside this Try and end in the catch below.
                BANZ = sender
                With BANZ
                    With .DisplayLayout.Bands(0)
                        ' Row filtering is switched off for the whole layout here. The "bez"
                        ' column below sets its own column-level value to True.
                        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        .ColHeadersVisible = False
                        ' A band's Layout property leads back to the grid layout, so these two
                        ' colours are set on the layout as a whole, not on band 0 alone.
                        .Layout.Appearance.ForeColor = OZANZ_FARBE_V
                        .Layout.Appearance.BackColor = OZANZ_FARBE_H
                    End With
                    With e.Layout
                        .EmptyRowSettings.ShowEmptyRows = False
                        .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                        .UseFixedHeaders = False
                        .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                        .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
                        .Override.CellAppearance.BorderColor = Drawing.Color.Silver
                        .Override.RowAppearance.BorderColor = Drawing.Color.Silver
                        .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                        .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                        .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                        ' Clicking any cell selects its entire row. With SelectTypeRow set to
                        ' Single below, only one row is selected at a time.
                        .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                        .Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.SequenceNumbers
                        .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
                        .Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                        .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                        .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                        .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                        .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                        ' HeaderStyle is assigned twice in this block; Standard, the later value,
                        ' is the one that stays.
                        .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
                        .Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
                        .GroupByBox.Hidden = True
                        ' The row border colour is assigned twice; OZANZ_FARBE_H, the later value,
                        ' is the one that stays, matching the cell border colour.
                        .Override.RowAppearance.BorderColor = Drawing.Color.Transparent
                        .Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                        .Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                        ' BorderStyle is assigned twice; Dotted, the later value, is the one that
                        ' stays.
                        .BorderStyle = Infragistics.Win.UIElementBorderStyle.None
                        .BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted

                        .Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.Visible
                        .Override.RowSpacingAfter = -10
                    End With
                    With MAANZ.DisplayLayout
                        ' Cells under the mouse pointer are drawn dark blue on light blue.
                        .Override.HotTrackCellAppearance.ForeColor = Drawing.Color.DarkBlue
                        .Override.HotTrackCellAppearance.BackColor = Drawing.Color.LightBlue
                    End With
                    ' Every band 0 column is first made non-editable. Only the "bez" key keeps a
                    ' visible column, and every other key falls to Case Else and is hidden. Keys
                    ' are compared lowercased, so "BEZ" and "bez" both match.
                    For Each UGC As Infragistics.Win.UltraWinGrid.UltraGridColumn In BANZ.DisplayLayout.Bands(0).Columns
                        UGC.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case UGC.Key.ToLower()

                            Case "bez"
                                ' The caption is blank, and band 0 headers are hidden anyway. Each
                                ' parent row therefore shows just its description text in the band
                                ' 0 colours.
                                UGC.Header.Caption = ""
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                                UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                                UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

                            Case Else
                                UGC.Hidden = True
                        End Select

                    Next
                    ' The code assumes the bound data has a child band at index 1. Its column
                    ' headers are shown, unlike band 0.
                    With BANZ.DisplayLayout.Bands(1)
                        .ColHeadersVisible = True
                    End With
                    ' This replaces the ExtendLastColumn value set above, so in this branch all
                    ' columns are resized to fill the grid width. The widths given below (20, 60,
                    ' 30 and so on) then set the columns' relative share rather than exact pixel
                    ' sizes.
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                    ' Band 1 columns are disabled like band 0. Each known key gets a caption,
                    ' width, alignment, colours and column-level filtering; any other key is
                    ' hidden.
                    For Each UGC As Infragistics.Win.UltraWinGrid.UltraGridColumn In BANZ.DisplayLayout.Bands(1).Columns
                        UGC.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        Select Case UGC.Key.ToLower()
                            Case "tnr"
                                UGC.Header.Caption = "Nr."
                                UGC.Width = 20
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                UGC.CellAppearance.ForeColor = EKANZ_FARBE_V2
                                UGC.CellAppearance.BackColor = EKANZ_FARBE_H2
                                UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            Case "bez"
                                UGC.Header.Caption = "Bezeichnung"
                                UGC.Width = 60
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                UGC.CellAppearance.ForeColor = EKANZ_FARBE_V2
                                UGC.CellAppearance.BackColor = EKANZ_FARBE_H2
                                UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            Case "pre"
                                ' The price is right-aligned in the cells while its header text is
                                ' centred.
                                UGC.Header.Caption = "Preis €"
                                UGC.Width = 30
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                UGC.CellAppearance.ForeColor = EKANZ_FARBE_V2
                                UGC.CellAppearance.BackColor = EKANZ_FARBE_H2
                                UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            Case "dim"
                                UGC.Header.Caption = "ME"
                                UGC.Width = 20
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                UGC.CellAppearance.ForeColor = EKANZ_FARBE_V2
                                UGC.CellAppearance.BackColor = EKANZ_FARBE_H2
                                UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            Case "vom"
                                UGC.Header.Caption = "Vom"
                                UGC.Width = 20
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                UGC.CellAppearance.ForeColor = EKANZ_FARBE_V2
                                UGC.CellAppearance.BackColor = EKANZ_FARBE_H2
                                UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            Case "wg_"
                                UGC.Header.Caption = "WG"
                                UGC.Width = 40
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                UGC.CellAppearance.ForeColor = EKANZ_FARBE_V2
                                UGC.CellAppearance.BackColor = EKANZ_FARBE_H2
                                UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            Case "ka_"
                                UGC.Header.Caption = "KA"
                                UGC.Width = 20
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                UGC.CellAppearance.ForeColor = EKANZ_FARBE_V2
                                UGC.CellAppearance.BackColor = EKANZ_FARBE_H2
                                UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            Case Else
                                UGC.Hidden = True
                        End Select
                    Next

                End With
            Catch ex As Exception
                ' The exception and a fresh StackTrace are passed to GL.Fehlermeldung, and FM is
                ' not used afterwards. Exit Sub then skips the column positioning, Show,
                ' iBSLayoutLaden and translation that follow.
                Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try

            ' Positions run from 0 to 6 in the order TNR, BEZ, PRE, DIM, VOM, WG_, KA_. t1 ends at
            ' 7 and is not read again. These lines sit outside the Try, so any exception they
            ' raise is not caught in this method.
            t1 = 0
            e.Layout.Bands(1).Columns("TNR").Header.VisiblePosition = t1
            t1 += 1
            e.Layout.Bands(1).Columns("BEZ").Header.VisiblePosition = t1
            t1 += 1
            e.Layout.Bands(1).Columns("PRE").Header.VisiblePosition = t1
            t1 += 1
            e.Layout.Bands(1).Columns("DIM").Header.VisiblePosition = t1
            t1 += 1
            e.Layout.Bands(1).Columns("VOM").Header.VisiblePosition = t1
            t1 += 1
            e.Layout.Bands(1).Columns("WG_").Header.VisiblePosition = t1
            t1 += 1
            e.Layout.Bands(1).Columns("KA_").Header.VisiblePosition = t1
            t1 += 1
            ' The grid is shown only after its columns have been configured and ordered.
            MAANZ.Show()
            ' iBSLayoutLaden runs only when iBSLayoutVerwalten is true, and only after all the
            ' settings above, so whatever it applies lands on top of them. iBSTranslateGrid runs
            ' last, after captions such as "Nr." and "Bezeichnung" have been set.
            If MAANZ.iBSLayoutVerwalten Then MAANZ.iBSLayoutLaden()
            iBSTranslate.iBSTranslateGrid(MAANZ)

        Else

            ' The tree style is reached only when MAGru is false and MATre is true.
            If MATre Then

                Try
                    Dim BANZ As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                    BANZ = sender
                    With BANZ
                        With .DisplayLayout.Bands(0)
                            ' Column headers are hidden in band 0 and, below, in every child band
                            ' that is configured, so the tree shows only its "tx" texts.
                            .ColHeadersVisible = False
                            .Layout.Appearance.ForeColor = OZANZ_FARBE_V
                            .Layout.Appearance.BackColor = OZANZ_FARBE_H
                        End With
                        With e.Layout
                            .EmptyRowSettings.ShowEmptyRows = False
                            .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                            .UseFixedHeaders = False
                            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

                            ' Filtering is off layout-wide, and every "tx" column below also sets
                            ' False, so no band in this style offers row filtering.
                            .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None

                            .Override.CellAppearance.BorderColor = Drawing.Color.Silver
                            .Override.RowAppearance.BorderColor = Drawing.Color.Silver
                            .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                            .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                            .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                            .Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.SequenceNumbers
                            .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
                            .Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                            .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                            .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                            .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
                            .Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
                            .GroupByBox.Hidden = True
                            .Override.RowAppearance.BorderColor = Drawing.Color.Transparent
                            .Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                            .Override.CellAppearance.BorderColor = OZANZ_FARBE_H
                            ' As in the grouped branch, BorderStyle is assigned twice and Dotted
                            ' is the value that stays.
                            .BorderStyle = Infragistics.Win.UIElementBorderStyle.None
                            .BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted

                            .Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.Visible
                            .Override.RowSpacingAfter = -10
                        End With
                        With MAANZ.DisplayLayout
                            .Override.HotTrackCellAppearance.ForeColor = Drawing.Color.DarkBlue
                            .Override.HotTrackCellAppearance.BackColor = Drawing.Color.LightBlue
                        End With

                        ' Every band 0 column is made non-editable, and all columns except "tx"
                        ' are hidden.
                        For Each UGC As Infragistics.Win.UltraWinGrid.UltraGridColumn In BANZ.DisplayLayout.Bands(0).Columns
                            UGC.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            Select Case UGC.Key.ToLower()
                                Case "tx"
                                    UGC.Header.Caption = ""
                                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    UGC.Header.Appearance.BackColor = HeaderFarbe
                                    UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                                    UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                Case Else
                                    UGC.Hidden = True
                            End Select
                        Next
                        ' Depth is chosen by the first positive counter. MAsT3 > 0 configures
                        ' bands 1 to 3, else MASt2 > 0 configures bands 1 and 2, else MASt1 > 0
                        ' configures band 1; when none is positive, only band 0 is set up. For
                        ' example, MAsT3 = 0 and MASt2 = 5 configures bands 1 and 2 and leaves any
                        ' deeper band untouched. The grid needs at least as many child bands as
                        ' the chosen depth.
                        If MAsT3 > 0 Then
                            With BANZ.DisplayLayout.Bands(1)
                                .ColHeadersVisible = False
                                ' Band 1 follows the same rule as band 0: headers hidden, every
                                ' column disabled, only "tx" visible.
                                For Each UGC As Infragistics.Win.UltraWinGrid.UltraGridColumn In BANZ.DisplayLayout.Bands(1).Columns
                                    UGC.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                    Select Case UGC.Key.ToLower()
                                        Case "tx"
                                            UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                            UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                            UGC.Header.Appearance.BackColor = HeaderFarbe
                                            UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                                            UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                                            UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                        Case Else
                                            UGC.Hidden = True
                                    End Select
                                Next
                            End With
                            ' Band 2 follows the same "tx"-only rule.
                            With BANZ.DisplayLayout.Bands(2)
                                .ColHeadersVisible = False
                                For Each UGC As Infragistics.Win.UltraWinGrid.UltraGridColumn In BANZ.DisplayLayout.Bands(2).Columns
                                    UGC.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                    Select Case UGC.Key.ToLower()
                                        Case "tx"
                                            UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                            UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                            UGC.Header.Appearance.BackColor = HeaderFarbe
                                            UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                                            UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                                            UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                        Case Else
                                            UGC.Hidden = True
                                    End Select
                                Next
                            End With
                            ' Band 3 is needed only at the deepest level and follows the same
                            ' "tx"-only rule.
                            With BANZ.DisplayLayout.Bands(3)
                                .ColHeadersVisible = False
                                For Each UGC As Infragistics.Win.UltraWinGrid.UltraGridColumn In BANZ.DisplayLayout.Bands(3).Columns
                                    UGC.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                    Select Case UGC.Key.ToLower()
                                        Case "tx"
                                            UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                            UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                            UGC.Header.Appearance.BackColor = HeaderFarbe
                                            UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                                            UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                                            UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                        Case Else
                                            UGC.Hidden = True
                                    End Select
                                Next
                            End With

                        ElseIf MASt2 > 0 Then

                            ' At two-level depth, bands 1 and 2 get the identical "tx"-only setup.
                            With BANZ.DisplayLayout.Bands(1)
                                .ColHeadersVisible = False
                                For Each UGC As Infragistics.Win.UltraWinGrid.UltraGridColumn In BANZ.DisplayLayout.Bands(1).Columns
                                    UGC.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                    Select Case UGC.Key.ToLower()
                                        Case "tx"
                                            UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                            UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                            UGC.Header.Appearance.BackColor = HeaderFarbe
                                            UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                                            UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                                            UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                        Case Else
                                            UGC.Hidden = True
                                    End Select
                                Next
                            End With
                            With BANZ.DisplayLayout.Bands(2)
                                .ColHeadersVisible = False
                                For Each UGC As Infragistics.Win.UltraWinGrid.UltraGridColumn In BANZ.DisplayLayout.Bands(2).Columns
                                    UGC.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                    Select Case UGC.Key.ToLower()
                                        Case "tx"
                                            UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                            UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                            UGC.Header.Appearance.BackColor = HeaderFarbe
                                            UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                                            UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                                            UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                        Case Else
                                            UGC.Hidden = True
                                    End Select
                                Next
                            End With

                        ElseIf MASt1 > 0 Then

                            ' At one-level depth, only band 1 is set up.
                            With BANZ.DisplayLayout.Bands(1)
                                .ColHeadersVisible = False
                                For Each UGC As Infragistics.Win.UltraWinGrid.UltraGridColumn In BANZ.DisplayLayout.Bands(1).Columns
                                    UGC.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                                    Select Case UGC.Key.ToLower()
                                        Case "tx"
                                            UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                            UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                            UGC.Header.Appearance.BackColor = HeaderFarbe
                                            UGC.CellAppearance.ForeColor = OZANZ_FARBE_V
                                            UGC.CellAppearance.BackColor = OZANZ_FARBE_H
                                            UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                        Case Else
                                            UGC.Hidden = True
                                    End Select
                                Next
                            End With
                        End If

                    End With

                Catch ex As Exception
                    ' A failure anywhere in the tree setup is reported and the sub returns, so
                    ' iBSLayoutLaden and iBSTranslateGrid at the end are skipped.
                    Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
                    Exit Sub
                End Try

            Else
                ' List style. With ZEBRA_EIN set, iBSuGrid_InitFarben receives MAANZ and two
                ' colour pairs. Without it, cells and rows get dotted borders and middle vertical
                ' alignment. The per-column colours below are applied only when
                ' BAR_Global.ZEBRA_EIN is false.
                If ZEBRA_EIN Then
                    iBSuGrid_InitFarben(MAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
                Else
                    MAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
                    MAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
                    MAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                End If
                Try

                    ' Band 0 is reset to a single level with one group, "T1", whose header is
                    ' hidden. The group must exist before the column loop below assigns every
                    ' column to it by that key.
                    With e.Layout.Bands(0)
                        .LevelCount = 1
                        .Groups.Clear()

                        ' Any group-by columns on band 0 are cleared, and the group-by box is
                        ' hidden just after.
                        .ClearGroupByColumns()
                        .GroupHeadersVisible = False
                        .Groups.Add("T1")
                    End With
                    e.Layout.GroupByBox.Hidden = True

                    ' All columns are resized to fill the grid width, so the widths set below act
                    ' as relative shares.
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

                    ' Unlike the other two styles, this one shows empty rows and turns row
                    ' selectors on, numbered by row index.
                    e.Layout.EmptyRowSettings.ShowEmptyRows = True
                    e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                    e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                    e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex

                    e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                    e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver

                    ' At most one row can be selected at a time.
                    e.Layout.Override.MaxSelectedRows = 1
                    e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnCellActivate

                    MAANZ.DisplayLayout.SelectionOverlayBorderColor = Drawing.Color.DarkBlue
                    MAANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                    MAANZ.DisplayLayout.SelectionOverlayColor = Drawing.SystemColors.Highlight
                    MAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Drawing.Color.DarkBlue
                    MAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Drawing.Color.LightBlue

                    ' Filtering is enabled layout-wide, so every column that does not set its own
                    ' value can be filtered. MNR is the only column that turns it off.
                    MAANZ.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                    ' When GLDLLVar.SuchzeileInGrid is true, a filter row appears whose default
                    ' operator is Contains. Otherwise the grid's default filter UI and default
                    ' operator are used.
                    If GLDLLVar.SuchzeileInGrid Then
                        MAANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                        MAANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Contains
                    Else
                        MAANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                        MAANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Default
                    End If

                    Dim UGC As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing
                    ' Every band 0 column is disabled and placed in group "T1", including the ones
                    ' hidden by Case Else.
                    For Each UGC In e.Layout.Bands(0).Columns
                        UGC.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        UGC.Group = e.Layout.Bands(0).Groups("T1")

                        Select Case UGC.Key.ToLower
                            Case "mnr"
                                ' Instead of a label, the MNR header shows the current number of
                                ' rows in dtKASMAT. "#####0" always keeps at least one digit, so 0
                                ' rows gives "0" and 1234 rows gives "1234". The count is read
                                ' only when this event runs, so it reflects the table at that
                                ' moment.
                                UGC.Header.Caption = iBSInt(dtKASMAT.Rows.Count).ToString("#####0")
                                UGC.Width = 50
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                UGC.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                ' Fixed column colours are set only without zebra colouring, so
                                ' they do not override the colours passed to iBSuGrid_InitFarben.
                                If Not BAR_Global.ZEBRA_EIN Then
                                    UGC.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    UGC.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If

                            Case "bez"
                                UGC.Header.Caption = "Bezeichnung"
                                UGC.Width = 190
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                ' Level 0 is the only row level, since LevelCount was set to 1.
                                UGC.Level = 0
                                If Not BAR_Global.ZEBRA_EIN Then
                                    UGC.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    UGC.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If

                            Case "me_"
                                UGC.Header.Caption = "ME"
                                UGC.Width = 30
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Level = 0
                                If Not BAR_Global.ZEBRA_EIN Then
                                    UGC.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    UGC.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If

                            Case "epn"
                                ' The value columns EPN, PRO and EPB are right-aligned in both
                                ' header and cells.
                                UGC.Header.Caption = "EK €"
                                UGC.Width = 50
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                UGC.Level = 0

                                If Not BAR_Global.ZEBRA_EIN Then
                                    UGC.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    UGC.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If

                            Case "pro"
                                UGC.Header.Caption = "+/- %"
                                UGC.Width = 50
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                UGC.Level = 0

                                If Not BAR_Global.ZEBRA_EIN Then
                                    UGC.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    UGC.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If


                            Case "epb"
                                UGC.Header.Caption = "EP €"
                                UGC.Width = 50
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                UGC.Level = 0
                                If Not BAR_Global.ZEBRA_EIN Then
                                    UGC.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    UGC.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If

                            ' VOM has a centred header, but its cell text is left-aligned.
                            Case "vom"
                                UGC.Header.Caption = "Vom"
                                UGC.Width = 60
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Level = 0
                                If Not BAR_Global.ZEBRA_EIN Then
                                    UGC.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    UGC.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If

                            ' WG_ and KA_ explicitly allow filtering and centre their cell text.
                            Case "wg_"
                                UGC.Header.Caption = "WG"
                                UGC.Width = 40
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                If Not BAR_Global.ZEBRA_EIN Then
                                    UGC.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    UGC.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

                            Case "ka_"
                                UGC.Header.Caption = "KA"
                                UGC.Width = 40
                                UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                UGC.Header.Appearance.BackColor = HeaderFarbe
                                If Not BAR_Global.ZEBRA_EIN Then
                                    UGC.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    UGC.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                UGC.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

                            ' Any column key not listed above is hidden, so new data columns stay
                            ' invisible until a case is added here.
                            Case Else
                                UGC.Hidden = True
                        End Select
                    Next

                    ' Positions run from 0 to 8 in the order MNR, BEZ, ME_, EPN, PRO, EPB, VOM,
                    ' WG_, KA_. t ends at 9 and is not read again. These lines are inside the Try,
                    ' so any exception they raise goes to the catch and ends the sub.
                    Dim t As Integer = 0

                    e.Layout.Bands(0).Columns("MNR").Header.VisiblePosition = t
                    t += 1
                    e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = t
                    t += 1
                    e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = t
                    t += 1
                    e.Layout.Bands(0).Columns("EPN").Header.VisiblePosition = t
                    t += 1
                    e.Layout.Bands(0).Columns("PRO").Header.VisiblePosition = t
                    t += 1
                    e.Layout.Bands(0).Columns("EPB").Header.VisiblePosition = t
                    t += 1
                    e.Layout.Bands(0).Columns("VOM").Header.VisiblePosition = t
                    t += 1
                    e.Layout.Bands(0).Columns("WG_").Header.VisiblePosition = t
                    t += 1
                    e.Layout.Bands(0).Columns("KA_").Header.VisiblePosition = t
                    t += 1

                Catch ex As Exception
                    Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
                    Exit Sub
                End Try


                ' In a separate Try, every band of MAANZ gets the same active-row colours. A
                ' failure here is reported on its own and also returns before the call to
                ' iBSLayoutLaden.
                Try
                    For Each B As Infragistics.Win.UltraWinGrid.UltraGridBand In MAANZ.DisplayLayout.Bands
                        With B.Override
                            .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                            .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                        End With
                    Next
                Catch ex As Exception
                    Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
                    Exit Sub
                End Try
            End If
            ' Reached after the tree style or the list style, unless one of their catch blocks
            ' returned first. The grouped style makes the same two calls earlier in its own
            ' branch.
            If MAANZ.iBSLayoutVerwalten Then MAANZ.iBSLayoutLaden()
            iBSTranslate.iBSTranslateGrid(MAANZ)

        End If

    End Sub

End Class
