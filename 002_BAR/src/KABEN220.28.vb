' Event handlers for the TLANZ grid load an entry through L_HOLE_TL when a cell is clicked or
' Enter is pressed, and otherwise drive grid navigation. The key column depends on the flags:
' tlgru reads TNR, while the other modes read OZ. In tltre mode, OZ is loaded only when it is
' longer than the sum of tlst1 through tlst5. Scrolling, expanding and collapsing rows set
' NichtsMachen to True.
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub TLANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TLANZ.MouseDoubleClick
        TLANZ.PerformAction(UltraGridAction.ExitEditMode)
    End Sub
    ''' <summary>
    ''' When tlgru is set, this branch handles the whole click and returns, so the OZ logic below
    ''' never runs.
    ''' </summary>
    Private Sub TLANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles TLANZ.ClickCell
        Dim tmp As String = ""
        Try
            Try
                If tlgru Then
                    Try
                        tmp = iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim
                        L_HOLE_TL(tmp)

                    Catch ex As Exception
                        ' If reading TNR or loading throws, the exception is not reported; the row
                        ' is collapsed if expanded, otherwise the grid leaves edit mode.
                        If TLANZ.ActiveRow.Expanded Then
                            TLANZ.PerformAction(UltraGridAction.CollapseRow)
                        Else
                            TLANZ.PerformAction(UltraGridAction.ExitEditMode)
                        End If
                    End Try
                    Exit Sub
                End If
                If tltre Then
                    tmp = iBSStr(TLANZ.ActiveRow.Cells("OZ").Value).Trim
                    ' The length must strictly exceed the sum: with widths 2, 3, 2, 0, 0 (sum 7),
                    ' "1234567" is skipped and "12345678" is loaded.
                    If tmp.Length > tlst1 + tlst2 + tlst3 + tlst4 + tlst5 Then
                        L_HOLE_TL(tmp)
                    End If
                    ' In tltre mode the row collapses or leaves edit mode after every click,
                    ' whether or not anything was loaded.
                    If TLANZ.ActiveRow.Expanded Then
                        TLANZ.PerformAction(UltraGridAction.CollapseRow)
                    Else
                        TLANZ.PerformAction(UltraGridAction.ExitEditMode)
                    End If
                Else
                    tmp = iBSStr(TLANZ.ActiveRow.Cells("OZ").Value).Trim
                    L_HOLE_TL(tmp)
                End If

            Catch ex As Exception
                ' Exceptions from the OZ path go to Fehlermeldung and are not rethrown.
                Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")

            End Try
        Finally

        End Try
    End Sub

    Private Sub TLANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles TLANZ.AfterRowRegionScroll
        ' The same flag is set after scroll, expand and collapse, all to True.
        NichtsMachen = True
    End Sub

    Private Sub TLANZ_AfterRowExpanded(sender As Object, e As RowEventArgs) Handles TLANZ.AfterRowExpanded
        NichtsMachen = True
    End Sub

    Private Sub TLANZ_AfterRowCollapsed(sender As Object, e As RowEventArgs) Handles TLANZ.AfterRowCollapsed
        NichtsMachen = True
    End Sub

    Private Sub TLANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles TLANZ.KeyDown
        Dim tmp As String = ""
        ' Each handled key sets e.Handled, so the grid's default handling of that key is
        ' suppressed.
        Select Case e.KeyValue
            Case 38 'hoch
                TLANZ.PerformAction(UltraGridAction.AboveCell)
                e.Handled = True

            Case 40 'runter
                TLANZ.PerformAction(UltraGridAction.BelowCell, True, True)
                e.Handled = True

            ' Right arrow leaves edit mode instead of moving; left arrow collapses the row.
            Case 39 'rechts
                TLANZ.PerformAction(UltraGridAction.ExitEditMode)
                e.Handled = True

            Case 37 'links
                TLANZ.PerformAction(UltraGridAction.CollapseRow)
                e.Handled = True

            Case 34 'pg-down
                TLANZ.PerformAction(UltraGridAction.PageDownCell)
                e.Handled = True

            Case 33 'pg-up
                TLANZ.PerformAction(UltraGridAction.PageUpCell)
                e.Handled = True

            ' Enter repeats the click logic without the collapse step after a tltre load, and
            ' leaves e.Handled false.
            Case 13 'enter
                If tlgru Then
                    Try
                        tmp = iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim
                        L_HOLE_TL(tmp)

                    Catch ex As Exception
                        If TLANZ.ActiveRow.Expanded Then
                            TLANZ.PerformAction(UltraGridAction.CollapseRow)
                        Else
                            TLANZ.PerformAction(UltraGridAction.ExitEditMode)
                        End If
                    End Try
                    Exit Sub
                End If
                Try
                    If tltre Then
                        tmp = iBSStr(TLANZ.ActiveRow.Cells("OZ").Value).Trim
                        If tmp.Length > tlst1 + tlst2 + tlst3 + tlst4 + tlst5 Then
                            L_HOLE_TL(tmp)
                        End If
                    Else
                        tmp = iBSStr(TLANZ.ActiveRow.Cells("OZ").Value).Trim
                        L_HOLE_TL(tmp)
                    End If
                Catch ex As Exception
                    Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
                End Try

            ' End and Home take no action here and stay unhandled.
            Case 35 'End

            Case 36 'Home

        End Select
    End Sub

End Class
