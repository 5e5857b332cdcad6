' Sets up the KASGE022 form's XXANZ grid as a read-only, multi-level list and reacts to clicks and
' keys on it. The form-level flags gegru and getre, together with the level counts gest1 to gest5,
' decide which text column is shown, how many bands get styled and what a cell click does. A click
' copies a number from the active row into H_NUMMER and calls L_ANZ, or expands and collapses the
' row. Function keys and Escape are routed to the F5 to F12 buttons, and errors in the grid
' handlers go to Fehlermeldung rather than being rethrown.
Imports GL
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Styles the grid in one of two ways. With gegru, bands 0 and 1 show only the "bez" column and
    ''' the grid is then shown. Otherwise bands show only "tx", the number of styled child bands
    ''' follows gest1 to gest3, active rows get the column colors, a saved layout may be loaded and
    ''' the grid is translated. Band 0 and the shared e.Layout settings are styled the same way in
    ''' both paths.
    ''' </summary>
    Private Sub XXANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles XXANZ.InitializeLayout
        ' Opaque dark red text on a light gray background, used for the visible column's cells in
        ' every styled band and, outside gegru mode, for the active row.
        Dim Spaltenfarbe = Color.FromArgb(255, 130, 0, 0)
        Dim Spaltenhintergrundfarbe = Color.FromArgb(192, 192, 192)

        ' The gegru path never loads a saved layout or translates the grid; it is the only path
        ' that calls XXANZ.Show.
        If gegru Then
            Dim LGrid As iBSuGrid
            Dim LBand0 As UltraWinGrid.UltraGridBand

            Try
                LGrid = Nothing

                ' DirectCast throws if the sender is not an iBSuGrid; the Catch then reports it
                ' and returns before Show.
                LGrid = DirectCast(sender, iBSuGrid)

                LBand0 = LGrid.DisplayLayout.Bands(0)

                ' Column headers stay hidden on every configured band, so the grid reads as a
                ' plain list of texts.
                LBand0.ColHeadersVisible = False

                LBand0.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                LBand0.Layout.Appearance.BackColor = OZANZ_FARBE_H

                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem

                e.Layout.UseFixedHeaders = False

                e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn

                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False

                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.None

                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver

                ' No adding or deleting rows; together with NoEdit on every column below, the grid
                ' is view only.
                e.Layout.Override.AllowAddNew = UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False

                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle

                e.Layout.Override.CellClickAction = UltraWinGrid.CellClickAction.RowSelect

                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex

                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

                ' HeaderStyle is assigned again below; Standard is the value that remains.
                e.Layout.Override.HeaderStyle = HeaderStyle.Default

                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single

                e.Layout.Override.HeaderStyle = HeaderStyle.Standard

                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand

                e.Layout.GroupByBox.Hidden = True

                ' Of these border color assignments the last ones win, so rows and cells end up
                ' with OZANZ_FARBE_H borders, not Silver or Transparent.
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent

                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H

                ' Solid is the border style that stays, since it is assigned after Rounded4.
                e.Layout.BorderStyle = UIElementBorderStyle.Rounded4
                e.Layout.BorderStyle = UIElementBorderStyle.Solid

                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.AllCells

                e.Layout.Override.RowSpacingAfter = -10

                ' Set on XXANZ directly rather than through e.Layout; since this handler is bound
                ' only to XXANZ, both reach the same grid.
                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


                ' Every column is made read-only; only "bez" stays visible, with its header
                ' caption cleared. The key is lowered first, so "BEZ" or "Bez" match too.
                For Each col As UltraWinGrid.UltraGridColumn In LBand0.Columns
                    col.CellActivation = UltraWinGrid.Activation.NoEdit
                    Select Case col.Key.ToLower
                        Case "bez"
                            col.Header.Caption = ""
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe

                            col.CellAppearance.ForeColor = Spaltenfarbe
                            col.CellAppearance.BackColor = Spaltenhintergrundfarbe

                            col.AllowRowFiltering = DefaultableBoolean.False

                        Case Else
                            col.Hidden = True
                    End Select
                Next

                ' Band 1 is accessed without a check of the band count; any exception here goes to
                ' the Catch below, which skips Show.
                Dim LBand1 = LGrid.DisplayLayout.Bands(1)

                LBand1.ColHeadersVisible = False

                For Each col As UltraWinGrid.UltraGridColumn In LBand1.Columns
                    col.CellActivation = UltraWinGrid.Activation.NoEdit
                    Select Case col.Key.ToLower
                        Case "bez"
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe

                            col.CellAppearance.ForeColor = Spaltenfarbe
                            col.CellAppearance.BackColor = Spaltenhintergrundfarbe

                            col.AllowRowFiltering = DefaultableBoolean.False


                        Case Else
                            col.Hidden = True
                    End Select
                Next

            Catch ex As Exception
                ' The exception and the current stack trace go into a new Fehlermeldung; Return
                ' then leaves the handler, so XXANZ.Show is not called.
                Dim StackTrace = New System.Diagnostics.StackTrace
                Dim NeueMeldung = New Fehlermeldung(StackTrace, ex, False, "")
                Return
            End Try

            XXANZ.Show()

        Else


            ' Same base settings as the gegru path, but the visible column is "tx" and the child
            ' bands styled depend on the gest counts.
            Try


                Dim LGrid As iBSuGrid
                Dim LBand0 As UltraWinGrid.UltraGridBand

                LGrid = Nothing

                LGrid = DirectCast(sender, iBSuGrid)

                LBand0 = LGrid.DisplayLayout.Bands(0)

                LBand0.ColHeadersVisible = False

                LBand0.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                LBand0.Layout.Appearance.BackColor = OZANZ_FARBE_H

                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem

                e.Layout.UseFixedHeaders = False

                e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn

                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False

                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.None

                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver

                e.Layout.Override.AllowAddNew = UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False

                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle

                e.Layout.Override.CellClickAction = UltraWinGrid.CellClickAction.RowSelect

                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex

                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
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

                e.Layout.BorderStyle = UIElementBorderStyle.Rounded4
                e.Layout.BorderStyle = UIElementBorderStyle.Solid

                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.AllCells


                e.Layout.Override.RowSpacingAfter = -10

                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


                For Each col As UltraWinGrid.UltraGridColumn In LBand0.Columns
                    col.CellActivation = UltraWinGrid.Activation.NoEdit
                    Select Case col.Key.ToLower
                        Case "tx"
                            col.Header.Caption = ""
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe

                            col.CellAppearance.ForeColor = Spaltenfarbe
                            col.CellAppearance.BackColor = Spaltenhintergrundfarbe

                            col.AllowRowFiltering = DefaultableBoolean.False

                        Case Else
                            col.Hidden = True
                    End Select
                Next

                ' Only the deepest level with a positive count decides how many child bands are
                ' styled: gest3 > 0 styles bands 1 to 3, else gest2 > 0 styles bands 1 and 2, else
                ' gest1 > 0 styles band 1. For example gest3 = 0 and gest2 = 2 styles bands 1 and
                ' 2 whatever gest1 is; with all three at 0 only band 0 is styled.
                If gest3 > 0 Then


                    Dim LBand1 = LGrid.DisplayLayout.Bands(1)

                    LBand1.ColHeadersVisible = False

                    For Each col As UltraWinGrid.UltraGridColumn In LBand1.Columns
                        col.CellActivation = UltraWinGrid.Activation.NoEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe

                                col.CellAppearance.ForeColor = Spaltenfarbe
                                col.CellAppearance.BackColor = Spaltenhintergrundfarbe


                                col.AllowRowFiltering = DefaultableBoolean.False


                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    ' Bands 2 and 3 get the same "tx" styling as band 1: visibility, alignment,
                    ' colors and filtering per column.
                    Dim LBand2 = LGrid.DisplayLayout.Bands(2)

                    LBand2.ColHeadersVisible = False

                    For Each col As UltraWinGrid.UltraGridColumn In LBand2.Columns
                        col.CellActivation = UltraWinGrid.Activation.NoEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe

                                col.CellAppearance.ForeColor = Spaltenfarbe
                                col.CellAppearance.BackColor = Spaltenhintergrundfarbe


                                col.AllowRowFiltering = DefaultableBoolean.False


                            Case Else
                                col.Hidden = True
                        End Select
                    Next
                    Dim LBand3 = LGrid.DisplayLayout.Bands(3)

                    LBand3.ColHeadersVisible = False

                    For Each col As UltraWinGrid.UltraGridColumn In LBand3.Columns
                        col.CellActivation = UltraWinGrid.Activation.NoEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe

                                col.CellAppearance.ForeColor = Spaltenfarbe
                                col.CellAppearance.BackColor = Spaltenhintergrundfarbe


                                col.AllowRowFiltering = DefaultableBoolean.False


                            Case Else
                                col.Hidden = True
                        End Select
                    Next


                ElseIf gest2 > 0 Then
                    ' Same styling, limited to bands 1 and 2.
                    Dim LBand1 = LGrid.DisplayLayout.Bands(1)

                    LBand1.ColHeadersVisible = False
                    For Each col As UltraWinGrid.UltraGridColumn In LBand1.Columns
                        col.CellActivation = UltraWinGrid.Activation.NoEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe

                                col.CellAppearance.ForeColor = Spaltenfarbe
                                col.CellAppearance.BackColor = Spaltenhintergrundfarbe


                                col.AllowRowFiltering = DefaultableBoolean.False


                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    Dim LBand2 = LGrid.DisplayLayout.Bands(2)

                    LBand2.ColHeadersVisible = False

                    For Each col As UltraWinGrid.UltraGridColumn In LBand2.Columns
                        col.CellActivation = UltraWinGrid.Activation.NoEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe

                                col.CellAppearance.ForeColor = Spaltenfarbe
                                col.CellAppearance.BackColor = Spaltenhintergrundfarbe


                                col.AllowRowFiltering = DefaultableBoolean.False


                            Case Else
                                col.Hidden = True
                        End Select
                    Next
                ElseIf gest1 > 0 Then

                    ' Only band 1 is styled at this level.
                    Dim LBand1 = LGrid.DisplayLayout.Bands(1)
                    LBand1.ColHeadersVisible = False

                    For Each col As UltraWinGrid.UltraGridColumn In LBand1.Columns
                        col.CellActivation = UltraWinGrid.Activation.NoEdit
                        Select Case col.Key.ToLower
                            Case "tx"
                                col.CellAppearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe

                                col.CellAppearance.ForeColor = Spaltenfarbe
                                col.CellAppearance.BackColor = Spaltenhintergrundfarbe


                                col.AllowRowFiltering = DefaultableBoolean.False


                            Case Else
                                col.Hidden = True
                        End Select
                    Next
                End If

            Catch ex As Exception
                ' An error here returns before active row colors, layout loading and translation.
                Dim StackTrace = New System.Diagnostics.StackTrace
                Dim NeueMeldung = New Fehlermeldung(StackTrace, ex, False, "")
                Return
            End Try


            ' Runs over all bands the grid has, not only those styled above, and has its own Try
            ' so a failure is reported and still returns before the layout is loaded.
            Try
                For Each lband As UltraWinGrid.UltraGridBand In XXANZ.DisplayLayout.Bands
                    With lband.Override
                        .ActiveRowAppearance.ForeColor = Spaltenfarbe
                        .ActiveRowAppearance.BackColor = Spaltenhintergrundfarbe
                    End With
                Next

            Catch ex As Exception
                Dim StackTrace = New System.Diagnostics.StackTrace
                Dim NeueMeldung = New Fehlermeldung(StackTrace, ex, False, "")
                Return
            End Try

            ' The saved layout is loaded only when iBSLayoutVerwalten is True and only after all
            ' settings above have been applied.
            If XXANZ.iBSLayoutVerwalten = True Then
                XXANZ.iBSLayoutLaden()
            End If

            ' Translation is the last step, so it runs on the final set of visible columns.
            iBSTranslate.iBSTranslateGrid(XXANZ)


        End If

    End Sub

    ''' <summary>
    ''' Scrolling sets the form-level nichts_machen flag; expanding and collapsing rows below set it
    ''' too, and none of the code here sets it back to False.
    ''' </summary>
    Private Sub XXANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles XXANZ.AfterRowRegionScroll
        nichts_machen = True
    End Sub

    ''' <summary>
    ''' A double click expands the active row; the two False arguments pass neither Shift nor Ctrl
    ''' as held.
    ''' </summary>
    Private Sub XXANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles XXANZ.MouseDoubleClick
        XXANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
    End Sub


    Private Sub XXANZ_AfterRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles XXANZ.AfterRowExpanded
        nichts_machen = True
    End Sub

    Private Sub XXANZ_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles XXANZ.AfterRowCollapsed
        nichts_machen = True
    End Sub

    ''' <summary>
    ''' What a click does depends on the mode. With gegru, the number comes from "TNR". With getre
    ''' or in the default mode, it comes from "OZ". Any exception is reported through Fehlermeldung
    ''' by the outer Catch, for example when there is no active row.
    ''' </summary>
    Private Sub XXANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles XXANZ.ClickCell

        Try

            Try

                If gegru Then

                    ' If reading "TNR" or L_ANZ throws, for example on a row whose band has no
                    ' "TNR" column, the row is toggled open or closed instead, so clicking such a
                    ' row still works as expand or collapse.
                    Try

                        H_NUMMER.Value = iBSStr(XXANZ.ActiveRow.Cells("TNR").Value).Trim

                        L_ANZ()
                    Catch ex As Exception

                        If XXANZ.ActiveRow.Expanded Then
                            XXANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                        Else
                            XXANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                        End If
                    End Try
                    ' Exit Sub keeps the getre and default branches from running after the gegru
                    ' branch.
                    Exit Sub
                End If

                If getre Then

                    H_NUMMER.Value = iBSStr(XXANZ.ActiveRow.Cells("OZ").Value).Trim

                    ' L_ANZ runs only when the number is longer than the sum of all five level
                    ' counts. With gest1 = 2, gest2 = 2 and the rest 0 the sum is 4: "12345" (5
                    ' characters) calls L_ANZ, "1234" does not.
                    If H_NUMMER.Value.Length > (gest1 + gest2 + gest3 + gest4 + gest5) Then
                        L_ANZ()
                    End If

                    ' The toggle runs whether or not L_ANZ was called.
                    If XXANZ.ActiveRow.Expanded Then
                        XXANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                    Else
                        XXANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                    End If

                Else

                    ' Default mode: every click loads the trimmed "OZ" value and calls L_ANZ, with
                    ' no length check and no toggling of the row.
                    H_NUMMER.Value = iBSStr(XXANZ.ActiveRow.Cells("OZ").Value).Trim
                    L_ANZ() 'Colums OZ
                End If
            Catch ex As Exception
                Dim StackTrace = New System.Diagnostics.StackTrace
                Dim NeueMeldung = New Fehlermeldung(StackTrace, ex, False, "")
            End Try


        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Maps keys to the form's function buttons. Returning True marks the key as handled, so base
    ''' processing does not see it; other keys, including Ctrl+F and End, go to the base class
    ''' unchanged.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean


        If keyData = (Keys.Control Or Keys.F) Then
            Return MyBase.ProcessDialogKey(keyData)
        End If


        ' Focus moves to the button before its click is raised, as it would for a mouse click.
        If keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        End If

        If keyData = Keys.F6 Then
            F6.Focus()
            F6.PerformClick()
            Return True
        End If

        ' Escape triggers the same button as F7.
        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        End If

        If keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        End If

        If keyData = Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True
        End If

        If keyData = Keys.F12 Then
            F12.Focus()
            F12.PerformClick()
            Return True
        End If

        If keyData = Keys.End Then
            Return MyBase.ProcessDialogKey(keyData)
        End If


        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Enter is turned into Tab only for messages whose LParam equals this exact value; ordinary
    ''' Enter presses fall through to the base handling. SendKeys queues the Tab, and returning True
    ''' stops the original Enter.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If


        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Always returns True and does no work.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True
    End Function

    ''' <summary>
    ''' Copies an integer field of a DataRow into a combo box, decided by the field's text. A DBNull
    ''' value, whose ToString is empty, sets Value to Nothing, while "42" sets Value to 42. Text
    ''' that CInt cannot convert throws to the caller.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub
End Class
