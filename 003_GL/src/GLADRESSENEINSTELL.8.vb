' Sets up two near-identical Infragistics grids, ugTAETIG and ugXI, and adjusts rows in a third
' grid, ugUntergruppen. Each layout handler adds an unbound XLOE trash-button column and makes
' every column read-only and hidden, except a three-character number column and a description
' column that fills the remaining width. It then orders the columns as XLOE, number, description.
' The matching InitializeRow handlers run per row afterwards and leave the number editable only on
' the fixed add row, so existing keys cannot be retyped. Row handlers report exceptions through
' Fehlermeldung instead of letting them leave the event.
Partial Public Class GLADRESSENEINSTELL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds the ugTAETIG layout; the column keys TAETIG_NR and TAETIG_BEZ must exist in the bound
    ''' data, because Columns("...") lookups below throw otherwise and this handler has no Try
    ''' block.
    ''' </summary>
    Private Sub ugTAETIG_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
 Handles ugTAETIG.InitializeLayout
        ' i_Pos starts at the Integer default 0, so the three columns end up at visible positions
        ' 0, 1 and 2.
        Dim i_Pos As Integer
        ' XLOE is added before the column loop so the loop styles it as the delete button and the
        ' VisiblePosition lookup at the end can find it.
        e.Layout.Bands(0).Columns.Add("XLOE")
        With e.Layout
            .TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
            ' With ExtendLastColumn the last visible column, TAETIG_BEZ after the reordering
            ' below, absorbs all spare width, which is why its own Width is set to only 1.
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            .UseFixedHeaders = True
            With .Override
                .FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
            End With
            .EmptyRowSettings.ShowEmptyRows = True
            .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            ' New entries come only from the add row pinned at the bottom, while the grid's
            ' built-in row deletion is switched off.
            .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.FixedAddRowOnBottom
            .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            .Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
            .Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
            .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
            .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
            .Override.RowAlternateAppearance.BackColor = Color.Gainsboro
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver
            ' The False argument sorts TAETIG_NR ascending.
            .Bands(0).SortedColumns.Add(e.Layout.Bands(0).Columns("TAETIG_NR"), False)
        End With
        ' Every column, bound or added, is first made non-editable and skipped by Tab; the Select
        ' then re-enables only the named columns and hides all others.
        With e.Layout.Bands(0).Columns.GetEnumerator()
            Do While .MoveNext()
                With CType(.Current, Infragistics.Win.UltraWinGrid.UltraGridColumn)
                    .CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    .TabStop = False

                    ' Keys are compared upper-cased, so data-source column names match regardless
                    ' of their casing.
                    Select Case .Key.ToUpper
                        Case "XLOE"
                            CType(.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = ""
                            .Width = 25
                            .TabStop = False
                            ' The cell renders as a button with a centred trash image, and the
                            ' button only appears while the mouse is over the cell.
                            .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                            With CType(.CellButtonAppearance, Infragistics.Win.Appearance)
                                .ImageHAlign = Infragistics.Win.HAlign.Center
                                .Image = My.Resources.trash_16
                            End With
                            .ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
                            CType(.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            CType(.Header, Infragistics.Win.UltraWinGrid.HeaderBase).ToolTipText = "TAETIG löschen"
                        Case "TAETIG_NR"
                            CType(.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Tätigkeit"
                            .TabStop = True
                            ' Column-level AllowEdit is the upper limit; ugTAETIG_InitializeRow
                            ' narrows it to the add row only.
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                            .Width = 80
                            ' Limits typed numbers to three characters, for example "12" is
                            ' accepted but a fourth digit is refused by the editor.
                            .MaxLength = 3
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            CType(.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Case "TAETIG_BEZ"
                            CType(.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Bezeichnung"
                            ' A width of 1 is only a placeholder; ExtendLastColumn widens it to
                            ' whatever the grid has left after XLOE (25) and TAETIG_NR (80).
                            .Width = 1
                            .MaxLength = 35
                            .TabStop = True
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            CType(.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Case Else
                            ' Any other bound column, such as internal keys, stays in the data but
                            ' is not shown.
                            .Hidden = True
                    End Select
                End With
            Loop
        End With

        ' Visible positions are assigned after the loop so the order does not depend on the column
        ' order in the data source.
        e.Layout.Bands(0).Columns("XLOE").Header.VisiblePosition = i_Pos
        i_Pos += 1

        e.Layout.Bands(0).Columns("TAETIG_NR").Header.VisiblePosition = i_Pos
        i_Pos += 1

        e.Layout.Bands(0).Columns("TAETIG_BEZ").Header.VisiblePosition = i_Pos
        i_Pos += 1

    End Sub

    ''' <summary>
    ''' Runs for every row, including the add row, each time it is initialized or refreshed.
    ''' </summary>
    Private Sub ugTAETIG_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) _
  Handles ugTAETIG.InitializeRow
        Try
            With e.Row
                ' On the add row the number can be typed and reached by Tab; on saved rows it is
                ' locked, so an existing TAETIG_NR key cannot be changed while TAETIG_BEZ stays
                ' editable from the column setting.
                If .IsAddRow Then
                    .Cells("TAETIG_NR").TabStop = Infragistics.Win.DefaultableBoolean.True
                    .Cells("TAETIG_NR").Activation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                Else
                    .Cells("TAETIG_NR").TabStop = Infragistics.Win.DefaultableBoolean.False
                    .Cells("TAETIG_NR").Activation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                End If
            End With
        Catch ex As Exception
            ' The exception goes to Fehlermeldung together with the current stack trace and is not
            ' rethrown, so the event returns normally.
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Overrides the XLOE column style for individual rows of ugUntergruppen based on the XANZAHL
    ''' cell.
    ''' </summary>
    Private Sub ugUntergruppen_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) _
   Handles ugUntergruppen.InitializeRow
        Try
            With e.Row
                ' The XANZAHL value is converted through GLModule.iBSInt; for example 2 switches
                ' that row's XLOE cell to plain edit style, while 0 or a negative count leaves the
                ' column style in place.
                If GLModule.iBSInt(.Cells("XANZAHL").Value) > 0 Then
                    .Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
                End If
            End With
        Catch ex As Exception
            ' Errors, such as a missing XANZAHL or XLOE column, are reported through Fehlermeldung
            ' and not rethrown.
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as ugTAETIG_InitializeLayout, but keyed on XI_NR and XI_BEZ with its own caption
    ''' and tooltip.
    ''' </summary>
    Private Sub ugXI_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
Handles ugXI.InitializeLayout
        Dim i_Pos As Integer
        ' Added before the loop for the same reason as in the TAETIG grid, so it gets the button
        ' style and can be positioned.
        e.Layout.Bands(0).Columns.Add("XLOE")
        With e.Layout
            .TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            .UseFixedHeaders = True
            With .Override
                .FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
            End With
            .EmptyRowSettings.ShowEmptyRows = True
            .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.FixedAddRowOnBottom
            .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            .Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
            .Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
            .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
            .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
            .Override.RowAlternateAppearance.BackColor = Color.Gainsboro
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver
            ' Sorts ascending by XI_NR; the column must exist in the bound data or this lookup
            ' throws out of the event.
            .Bands(0).SortedColumns.Add(e.Layout.Bands(0).Columns("XI_NR"), False)
        End With
        With e.Layout.Bands(0).Columns.GetEnumerator()
            Do While .MoveNext()
                With CType(.Current, Infragistics.Win.UltraWinGrid.UltraGridColumn)
                    .CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    .TabStop = False
                    ' Every column starts read-only and out of the tab order, and only XLOE, XI_NR
                    ' and XI_BEZ escape being hidden.
                    Select Case .Key.ToUpper
                        Case "XLOE"
                            CType(.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = ""
                            .Width = 25
                            .TabStop = False
                            .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                            With CType(.CellButtonAppearance, Infragistics.Win.Appearance)
                                .ImageHAlign = Infragistics.Win.HAlign.Center
                                .Image = My.Resources.trash_16
                            End With
                            .ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
                            CType(.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            CType(.Header, Infragistics.Win.UltraWinGrid.HeaderBase).ToolTipText = "XI löschen"
                        Case "XI_NR"
                            CType(.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "XI"
                            .TabStop = True
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                            .Width = 80
                            ' XI numbers are limited to three characters, matching TAETIG_NR.
                            .MaxLength = 3
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            CType(.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Case "XI_BEZ"
                            CType(.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Bezeichnung"
                            ' Stretched by ExtendLastColumn because XI_BEZ is placed last below.
                            .Width = 1
                            .MaxLength = 35
                            .TabStop = True
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            CType(.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Case Else
                            .Hidden = True
                    End Select
                End With
            Loop
        End With

        ' Fixes the order XLOE, XI_NR, XI_BEZ at positions 0, 1 and 2.
        e.Layout.Bands(0).Columns("XLOE").Header.VisiblePosition = i_Pos
        i_Pos += 1

        e.Layout.Bands(0).Columns("XI_NR").Header.VisiblePosition = i_Pos
        i_Pos += 1

        e.Layout.Bands(0).Columns("XI_BEZ").Header.VisiblePosition = i_Pos
        i_Pos += 1

    End Sub

    ''' <summary>
    ''' Same rule as the TAETIG grid: XI_NR is editable and tabbable only on the add row, so saved
    ''' XI numbers stay fixed.
    ''' </summary>
    Private Sub ugXI_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) _
  Handles ugXI.InitializeRow
        Try
            With e.Row
                If .IsAddRow Then
                    .Cells("XI_NR").TabStop = Infragistics.Win.DefaultableBoolean.True
                    .Cells("XI_NR").Activation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                Else
                    .Cells("XI_NR").TabStop = Infragistics.Win.DefaultableBoolean.False
                    .Cells("XI_NR").Activation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                End If
            End With
        Catch ex As Exception
            ' Reported through Fehlermeldung without rethrowing, matching the other row handlers.
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

End Class
