' Sizes the font of the RDANZ grid's cells from its row height, and lets its rows be edited on
' double-click and reordered by drag and drop. A row resize stores the height in rdanz_zh, which
' L_RDANZ_FONT maps to a font size. L_RKANZ_FONT does the same for RKANZ through rkanz_zh.
' SelectionDrag starts the drag, DragOver accepts only selected rows and scrolls near the edges,
' and DragDrop moves the rows to the row under the cursor.
Option Explicit On
Imports iBS
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub RDANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles RDANZ.MouseDoubleClick
        RDANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
    End Sub

    Private Sub RDANZ_AfterRowResize(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles RDANZ.AfterRowResize

        ' This must be stored before L_RDANZ_FONT runs below, because that method reads the height
        ' from this field.
        rdanz_zh = GLModule.iBSInt(e.Row.Height)

        Call MyBase.iBS_SetStatusText(rdanz_zh)

        Call L_RDANZ_FONT()


    End Sub


    Private Sub L_RDANZ_FONT()
        ' Each bound is exclusive and they are checked from the largest down: a height of 95 gets
        ' 11 points, exactly 120 gets 12, and 50 or less gets 8.
        If rdanz_zh > 120 Then

            RDANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 14

        ElseIf rdanz_zh > 100 Then

            RDANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12

        ElseIf rdanz_zh > 80 Then

            RDANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11

        ElseIf rdanz_zh > 60 Then

            RDANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10

        ElseIf rdanz_zh > 50 Then

            RDANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9

        Else

            RDANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8

        End If


    End Sub

    Private Sub L_RKANZ_FONT()
        ' The sizes of L_RDANZ_FONT, for the invoice grid RKANZ and its height rkanz_zh.
        Dim grenze() As Integer = {120, 100, 80, 60, 50}
        Dim punkte() As Integer = {14, 12, 11, 10, 9}
        Dim groesse As Integer = 8
        ' The bounds run from the largest down, so the first one exceeded wins: an rkanz_zh of 55
        ' first passes at 50 and gets 9 points, and with no match the size stays 8.
        For i As Integer = 0 To grenze.Length - 1
            If rkanz_zh > grenze(i) Then groesse = punkte(i) : Exit For
        Next
        RKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = groesse
    End Sub

    Private Sub RDANZ_SelectionDrag(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles RDANZ.SelectionDrag
        ' Only level 1 is switched, to 3, with L_SCHALTEN run before the drag begins.
        If ebene = 1 Then
            ebene = 3
            Call L_SCHALTEN()
        End If

        RDANZ.DoDragDrop(RDANZ.Selected.Rows, DragDropEffects.Move)

    End Sub

    Private Sub RDANZ_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RDANZ.DragOver

        ' Only the selected-rows payload that SelectionDrag sends can be dropped.
        If e.Data.GetDataPresent(GetType(Infragistics.Win.UltraWinGrid.SelectedRowsCollection)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
        Dim grid As Infragistics.Win.UltraWinGrid.UltraGrid = TryCast(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
        Dim gridPoint As Point = grid.PointToClient(New Point(e.X, e.Y))
        ' Within 20 pixels of either edge, each DragOver event scrolls one line; with a height of
        ' 300, a Y of 285 scrolls down.
        If gridPoint.Y < 20 Then
            ' 20 elimates some guess-work for the top horizontal elements in the grid
            RDANZ.ActiveRowScrollRegion.Scroll(Infragistics.Win.UltraWinGrid.RowScrollAction.LineUp)
        ElseIf gridPoint.Y > grid.Height - 20 Then
            RDANZ.ActiveRowScrollRegion.Scroll(Infragistics.Win.UltraWinGrid.RowScrollAction.LineDown)
        End If

    End Sub


    Private Sub RDANZ_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles RDANZ.DragDrop

        Dim iZiel As Integer

        Dim mousePoint As Point = RDANZ.PointToClient(New Point(e.X, e.Y))
        Dim uiElement As Infragistics.Win.UIElement = RDANZ.DisplayLayout.UIElement.ElementFromPoint(mousePoint)
        Dim TargetRow As Infragistics.Win.UltraWinGrid.UltraGridRow = TryCast(uiElement.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow), True), Infragistics.Win.UltraWinGrid.UltraGridRow)

        ' A drop onto no row moves nothing.
        If TargetRow Is Nothing = False Then

            iZiel = TargetRow.Index

            ' Retrieve the collection of rows that was dragged-and-dropped.
            Dim rows As Infragistics.Win.UltraWinGrid.SelectedRowsCollection = DirectCast(e.Data.GetData(GetType(Infragistics.Win.UltraWinGrid.SelectedRowsCollection)), Infragistics.Win.UltraWinGrid.SelectedRowsCollection)

            ' Every dragged row goes to the same index in turn, in selection order.
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In rows
                ' Move each selected row to the drop locaiton
                RDANZ.Rows.Move(row, iZiel)
            Next


        End If

    End Sub
End Class
