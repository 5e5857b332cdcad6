' Keeps the nine grid columns KA1 to KA9 in TLEIN at one shared width, and lets the user reorder
' TLEIN's rows by dragging them. When a column's position or size changes, the width of the
' matching column is copied to the other eight. Row dragging runs through three events in order:
' SelectionDrag starts the drag with the selected rows as data, DragOver accepts it and scrolls
' near the edges, and DragDrop moves those rows to the row under the cursor. The width handler
' shares the StartMerker and KeineEvents flags with the rest of the form.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Only the first header in e.ColumnHeaders is examined, and its caption is tested against
    ''' k1_bez through k9_bez with IndexOf. IndexOf matches substrings and the branches are tried in
    ''' order, so a caption that contains more than one of these names is handled by the earliest
    ''' matching branch. If no name matches, no width changes, but the flag is still reset below.
    ''' </summary>
    Private Sub TLEIN_AfterColPosChanged(sender As Object, e As AfterColPosChangedEventArgs) Handles TLEIN.AfterColPosChanged
        ' While StartMerker is True, the handler returns before touching any widths or flags.
        If StartMerker Then Exit Sub
        If KeineEvents Then Exit Sub
        ' Setting KeineEvents here makes any call to this handler raised by the width assignments
        ' below stop at the previous check, so the copying cannot start itself again.
        KeineEvents = True
        ' Example: if the user widens the column whose caption contains k1_bez to 120, the eight
        ' assignments below set KA2 through KA9 to 120 as well.
        If e.ColumnHeaders(0).Caption.IndexOf(k1_bez) >= 0 Then
            ' KA1 is only read in this branch and never written, so all eight targets receive the
            ' same value.
            TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k2_bez) >= 0 Then
            TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k3_bez) >= 0 Then
            TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k4_bez) >= 0 Then
            TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k5_bez) >= 0 Then
            TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k6_bez) >= 0 Then
            TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k7_bez) >= 0 Then
            TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k8_bez) >= 0 Then
            TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k9_bez) >= 0 Then
            TLEIN.DisplayLayout.Bands(0).Columns("KA1").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA2").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA3").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA4").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA5").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA6").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA7").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width
            TLEIN.DisplayLayout.Bands(0).Columns("KA8").Width = TLEIN.DisplayLayout.Bands(0).Columns("KA9").Width
        End If
        ' This resets the flag on every path that passed the two guards and ran without an
        ' exception, whether or not a caption matched. It enables this handler again for the next
        ' resize or move.
        KeineEvents = False
    End Sub

    ''' <summary>
    ''' This runs when the user starts dragging selected rows. The live Selected.Rows collection is
    ''' passed as the drag data, and only Move is allowed. DragDrop later reads the data back by
    ''' this same type.
    ''' </summary>
    Private Sub TLEIN_SelectionDrag(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TLEIN.SelectionDrag
        TLEIN.DoDragDrop(TLEIN.Selected.Rows, DragDropEffects.Move)
    End Sub

    Private Sub TLEIN_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TLEIN.DragOver
        ' The effect is set to Move without any check, so every drag that passes over the grid is
        ' shown as droppable. Filtering happens only at drop time.
        e.Effect = DragDropEffects.Move
        ' The handler is attached only to TLEIN, so sender is that grid and the cast succeeds.
        Dim grid As UltraGrid = TryCast(sender, UltraGrid)
        ' e.X and e.Y are screen coordinates. They must be converted to client coordinates before
        ' they can be compared with the grid's height.
        Dim p As Point = grid.PointToClient(New Point(e.X, e.Y))

        ' A 20-pixel band at the top and at the bottom scrolls one line each time DragOver fires,
        ' and it keeps firing while the mouse is held there. Example: with a grid height of 300, a
        ' client Y of 290 exceeds 280 and scrolls down. A Y of 10 scrolls up.
        If p.Y < 20 Then
            TLEIN.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        ElseIf p.Y > grid.Height - 20 Then
            TLEIN.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
        End If
    End Sub


    Private Sub TLEIN_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TLEIN.DragDrop
        Dim pursor As Integer

        ' The drop point is converted from screen to client coordinates. ElementFromPoint then
        ' finds the innermost layout element under it, such as a cell.
        Dim uie As UIElement = TLEIN.DisplayLayout.UIElement.ElementFromPoint(TLEIN.PointToClient(New Point(e.X, e.Y)))

        ' Passing True makes GetContext also search the parent elements for a row. Dropping on a
        ' header or on an empty area gives Nothing, and the drop is ignored.
        Dim row As UltraGridRow = TryCast(uie.GetContext(GetType(UltraGridRow), True), UltraGridRow)


        If row IsNot Nothing Then
            ' The target index is read once before any move. Every dragged row is then moved to
            ' this same index in turn.
            pursor = row.Index

            ' The data is fetched by the type that SelectionDrag put in. If the drop carries other
            ' data, GetData gives Nothing and the handler exits without moving anything.
            Dim rows As SelectedRowsCollection = CType(e.Data.GetData(GetType(SelectedRowsCollection)), SelectedRowsCollection)
            If rows Is Nothing Then Exit Sub

            For Each rowX As UltraGridRow In rows
                ' Rows.Move reorders the row within TLEIN's top-level row collection. Because the
                ' index was fixed earlier, later moves can shift rows that were placed before
                ' them.
                TLEIN.Rows.Move(rowX, pursor)
            Next rowX

        End If

    End Sub

End Class
