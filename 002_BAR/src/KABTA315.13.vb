' Handles mouse and keyboard input on the OZANZ grid. Choosing a row expands it, reads its OZ
' value into OZAktuell and passes that through KAS113_LSHIFT and L_ANZ_OZ. The resulting G_ST5 to
' G_IND values are then copied into the active row of the MEEIN grid, and its KZ_ cell is opened
' for editing. Click and Enter follow the same path, but Click stops when G_POS comes back empty
' and fills MEEIN only while that row's POS cell is blank, whereas Enter always overwrites it.
' StartMerker suppresses Click and row-resize handling, and any scroll sets KeineEvents.
Option Explicit On

Imports GL
Imports Infragistics.Win

Partial Public Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Ignored while StartMerker is set or no row is active, so clicks during form start-up or on
    ''' empty grid space change nothing.
    ''' </summary>
    Private Sub OZANZ_Click(sender As Object, e As EventArgs) Handles OZANZ.Click
        If StartMerker Then Exit Sub
        If OZANZ.ActiveRow Is Nothing Then Exit Sub
        Try
            ' Any exception from expanding is swallowed so that a failed expand does not stop the
            ' OZ lookup below.
            If Not OZANZ.ActiveRow.Expanded Then
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ExpandRow, False, False)
            End If
        Catch ex As Exception
        End Try

        ' If the active row has no readable OZ cell, the Catch branch expands the row (if it is
        ' still collapsed) and leaves without touching MEEIN.
        Try
            OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
        Catch ex As Exception
            If OZANZ.ActiveRow.Expanded Then
            Else
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ExpandRow, False, False)
            End If
            Exit Sub
        End Try

        ' KAS113_LSHIFT is called with the OZ value and the shared G_ variables, and the code then
        ' reads G_POS and the G_ST5 to G_IND values afterwards.
        KAS113_LSHIFT(OZAktuell,
                          G_OZST5,
                          G_OZST4,
                          G_OZST3,
                          G_OZST2,
                          G_OZST1,
                          G_OZPOS,
                          G_OZIND,
                          G_ST5,
                          G_ST4,
                          G_ST3,
                          G_ST2,
                          G_ST1,
                          G_POS,
                          G_IND,
                          G_DROZ)
        ' An empty G_POS after the first call ends the click before the second call, before
        ' L_ANZ_OZ and before MEEIN is changed.
        If G_POS = "" Then Exit Sub
        KAS113_LSHIFT(OZAktuell,
                          G_OZST5,
                          G_OZST4,
                          G_OZST3,
                          G_OZST2,
                          G_OZST1,
                          G_OZPOS,
                          G_OZIND,
                          G_ST5,
                          G_ST4,
                          G_ST3,
                          G_ST2,
                          G_ST1,
                          G_POS,
                          G_IND,
                          G_DROZ)
        L_ANZ_OZ(OZAktuell)
        ' Only a MEEIN row whose POS is still blank is filled here, so clicking does not overwrite
        ' a row already carrying a position; the Enter key path has no such check.
        If iBSStr(MEEIN.ActiveRow.Cells("POS").Value) = "" Then
            MEEIN.ActiveRow.Cells("ST5").Value = G_ST5
            MEEIN.ActiveRow.Cells("ST4").Value = G_ST4
            MEEIN.ActiveRow.Cells("ST3").Value = G_ST3
            MEEIN.ActiveRow.Cells("ST2").Value = G_ST2
            MEEIN.ActiveRow.Cells("ST1").Value = G_ST1
            MEEIN.ActiveRow.Cells("POS").Value = G_POS
            MEEIN.ActiveRow.Cells("IND").Value = G_IND
            ' Activating KZ_ and entering edit mode lets the user type straight into that cell;
            ' failures are ignored because the values are already written.
            Try
                MEEIN.ActiveRow.Cells("KZ_").Activated = True
                MEEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Catch ex As Exception
            End Try
        End If


    End Sub

    Private Sub OZANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles OZANZ.KeyDown
        ' Key values are Windows key codes: 38/40 up/down, 39/37 right/left, 34/33 Page Down/Page
        ' Up, 13 Enter, 36 Home, 35 End.
        Select Case e.KeyValue

            Case 38
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True

            Case 40
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True

            ' Right arrow leaves e.Handled unset, so the grid's own key handling still runs after
            ' the expand.
            Case 39
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
            ' Left arrow collapses the active row and then every row, with descendants included
            ' because CollapseAll is passed True.
            Case 37
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                OZANZ.Rows.CollapseAll(True)

            ' Page Down and Page Up move by tab order instead of by page and mark the key handled
            ' so the grid does not scroll as well.
            Case 34
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True

            Case 33
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True

            ' Enter repeats the Click path but skips the G_POS check and the blank-POS check, so
            ' it calls KAS113_LSHIFT only once and always overwrites ST5 to IND in MEEIN's active
            ' row.
            Case 13
                Try
                    If Not OZANZ.ActiveRow.Expanded Then
                        OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ExpandRow, False, False)
                    End If
                Catch ex As Exception
                End Try


                Try
                    OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
                Catch ex As Exception
                    If OZANZ.ActiveRow.Expanded Then
                        OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    Else
                        OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ExpandRow, False, False)
                    End If
                    Exit Sub
                End Try

                KAS113_LSHIFT(OZAktuell,
                                  G_OZST5,
                                  G_OZST4,
                                  G_OZST3,
                                  G_OZST2,
                                  G_OZST1,
                                  G_OZPOS,
                                  G_OZIND,
                                  G_ST5,
                                  G_ST4,
                                  G_ST3,
                                  G_ST2,
                                  G_ST1,
                                  G_POS,
                                  G_IND,
                                  G_DROZ)
                L_ANZ_OZ(OZAktuell)
                MEEIN.ActiveRow.Cells("ST5").Value = G_ST5
                MEEIN.ActiveRow.Cells("ST4").Value = G_ST4
                MEEIN.ActiveRow.Cells("ST3").Value = G_ST3
                MEEIN.ActiveRow.Cells("ST2").Value = G_ST2
                MEEIN.ActiveRow.Cells("ST1").Value = G_ST1
                MEEIN.ActiveRow.Cells("POS").Value = G_POS
                MEEIN.ActiveRow.Cells("IND").Value = G_IND
                Try
                    MEEIN.ActiveRow.Cells("KZ_").Activated = True
                    MEEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                Catch ex As Exception
                End Try

            ' tsb_EXPAND is clicked first, so the move to the first row happens after that
            ' button's handler has run.
            Case 36        'pos1

                tsb_EXPAND.PerformClick()
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
                e.Handled = True

            Case 35        'ende
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.LastRowInGrid, False, False)
                e.Handled = True

        End Select


    End Sub

    Private Sub OZANZ_AfterColRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.ColScrollRegionEventArgs) Handles OZANZ.AfterColRegionScroll
        ' Both horizontal and vertical scrolling set KeineEvents; nothing in this part clears it.
        KeineEvents = True
    End Sub

    Private Sub OZANZ_AfterRowRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles OZANZ.AfterRowRegionScroll
        KeineEvents = True
    End Sub


    Private Sub OZANZ_AfterRowCollapsed(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles OZANZ.AfterRowCollapsed
    End Sub

    Private Sub OZANZ_AfterRowExpanded(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles OZANZ.AfterRowExpanded

    End Sub

    ''' <summary>
    ''' Double-clicking an expanded row only leaves edit mode; a collapsed row is expanded without
    ''' reading its OZ value.
    ''' </summary>
    Private Sub OZANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles OZANZ.MouseDoubleClick
        If OZANZ.ActiveRow Is Nothing Then Exit Sub
        If OZANZ.ActiveRow.Expanded Then
            OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
        Else
            OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ExpandRow, False, False)
        End If
    End Sub

    Private Sub OZANZ_AfterRowResize(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles OZANZ.AfterRowResize
        ' Resizes during start-up are ignored so the stored height is not replaced before
        ' StartMerker is cleared.
        If StartMerker Then Exit Sub
        ' The height of the resized row is kept in ozanz_zh and shown in the status bar.
        ozanz_zh = iBSInt(e.Row.Height)
        iBS_SetStatusText(ozanz_zh)
    End Sub
End Class
