' Handles keyboard navigation, drag-and-drop reordering, F8 enabling and right-click deletion for
' the UltraGrid EKANZ on the form KASTL030. KeyDown uses the StartMerker flag so that a call
' arriving while it is set only clears it. SelectionDrag starts a move carrying the selected rows.
' DragOver allows the move and scrolls near the edges. DragDrop moves those rows to the row under
' the drop point. A right click counts the selected rows, asks for confirmation through ASK,
' deletes them and then clears any remaining selection.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing

Imports Infragistics.Win
Imports Infragistics.Win.FormattedLinkLabel
Imports Infragistics.Win.UltraWinGrid
Imports GL.UFModule

Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Grid"
    'KeyDown = Click bei UltraGrid
    Private Sub EKANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EKANZ.KeyDown
        Dim OK As Boolean

        ' While the flag is True the event does nothing except reset it. The Exit Sub paths in the
        ' Up and Down cases return with the flag still True, so the next KeyDown is swallowed.
        If StartMerker = True Then
            StartMerker = False
        Else
            ' With no active cell, reading ActiveCell.Column throws and the handler exits
            ' silently. A column with an empty key also exits, because vbNullString compares equal
            ' to "".
            Try
                If EKANZ.ActiveCell.Column.Key = vbNullString Then
                    Exit Sub
                End If
            Catch ex As Exception
                Exit Sub
            Finally
            End Try
            StartMerker = True
            ' Shift+Tab jumps to the first cell of the whole grid in edit mode, instead of moving
            ' one cell back.
            If (e.KeyCode = Keys.Tab) And (e.Modifiers = Keys.Shift) Then
                EKANZ.PerformAction(UltraGridAction.FirstCellInGrid, True, True)
                EKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                StartMerker = False
                e.Handled = True
            Else
                ' The cases compare raw Windows key codes: 38 Up, 39 Right, 37 Left, 34 PageDown,
                ' 33 PageUp, 13 Enter, 9 Tab, 40 Down, 27 Escape, 35 End.
                Select Case e.KeyValue
                    Case Keys.Delete
                        ' Delete stays unhandled, so the grid's own key processing still runs.
                        e.Handled = False
                        OK = True

                    ' Up arrow in ART or KA_ returns unhandled and the grid moves normally. In any
                    ' other column the else branch jumps to the first cell of the grid and enters
                    ' edit mode.
                    Case 38 '^   Keys ändern der Editmode
                        If EKANZ.ActiveCell.Column.Key = "ART" Then
                            Exit Sub
                        End If
                        If EKANZ.ActiveCell.Column.Key = "KA_" Then
                            Exit Sub
                        End If
                        If EKANZ.ActiveCell.Column.Key = "ART" Then
                            EKANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                            EKANZ.ActiveRow.Cells("RAL").Activated = True
                            e.Handled = True
                        Else
                            EKANZ.PerformAction(UltraGridAction.FirstCellInGrid, True, True)
                            EKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                            e.Handled = True
                        End If

                    Case 39 '->  Taste cursor rechts
                        OK = True  'OK=True bedeutet Buchung erlaubt

                    Case 37 '->  Taste cursor links
                        OK = True  'OK=True bedeutet Buchung erlaubt


                    ' PageDown moves one cell down, then switches to ART in the row that is now
                    ' active. For example, from RAL in row 2 it lands in ART of row 3, in edit
                    ' mode.
                    Case 34 '->  Taste Bild unten
                        EKANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                        EKANZ.ActiveRow.Cells("ART").Activated = True
                        EKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        e.Handled = True

                    ' PageUp stays in the current row and only moves the focus back to its ART
                    ' cell.
                    Case 33 '->  Taste Bild oben
                        EKANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                        EKANZ.ActiveRow.Cells("ART").Activated = True
                        EKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        e.Handled = True

                    ' From the RAL column, Enter wraps to ART of the next row without entering
                    ' edit mode. From any other column it tabs to the next cell and starts
                    ' editing.
                    Case 13 '->  Taste ENTER
                        If EKANZ.ActiveCell.Column.Key = "RAL" Then
                            EKANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                            EKANZ.ActiveRow.Cells("ART").Activated = True
                            e.Handled = True
                        Else
                            EKANZ.PerformAction(UltraGridAction.NextCellByTab, True, True)
                            EKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                            e.Handled = True
                        End If

                    ' Tab behaves exactly like Enter.
                    Case 9 '->  Taste TAB
                        If EKANZ.ActiveCell.Column.Key = "RAL" Then
                            EKANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                            EKANZ.ActiveRow.Cells("ART").Activated = True
                            e.Handled = True
                        Else
                            EKANZ.PerformAction(UltraGridAction.NextCellByTab, True, True)
                            EKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                            e.Handled = True
                        End If

                    ' Down arrow also behaves like Enter, except in ART and KA_, where it falls
                    ' through to the grid's default handling.
                    Case 40 ' dreieck unten   KEYs ändern der Editmode 
                        If EKANZ.ActiveCell.Column.Key = "ART" Then
                            Exit Sub
                        End If
                        If EKANZ.ActiveCell.Column.Key = "KA_" Then
                            Exit Sub
                        End If
                        If EKANZ.ActiveCell.Column.Key = "RAL" Then
                            EKANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                            EKANZ.ActiveRow.Cells("ART").Activated = True
                            e.Handled = True
                        Else
                            EKANZ.PerformAction(UltraGridAction.NextCellByTab, True, True)
                            EKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                            e.Handled = True
                        End If
                    ' Escape hands its work to the F7 button's Click handler.
                    Case 27 '->  Taste ESC = löschen Aktuelle Zeile
                        F7.PerformClick()
                        e.Handled = True
                    Case 35
                        OK = True  'OK=True bedeutet Buchung erlaubt

                End Select
                StartMerker = False
            End If
        End If

    End Sub


    'MouseDown  Dragging Zeilen verschieben im Grid
    Private Sub EKANZ_SelectionDrag(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles EKANZ.SelectionDrag


        'NEU 23.11.11
        EKANZ.DoDragDrop(EKANZ.Selected.Rows, System.Windows.Forms.DragDropEffects.Move)

        Exit Sub

    End Sub

    ' Dragging Zeilen verschieben im Grid 
    Private Sub EKANZ_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EKANZ.DragOver

        e.Effect = DragDropEffects.Move
        Dim Senderdevice As UltraGrid = TryCast(sender, UltraGrid)
        ' The drag event reports screen coordinates, so they are converted to grid client
        ' coordinates first. Each DragOver event within 20 pixels of the top or bottom scrolls one
        ' line, so holding the pointer there keeps scrolling.
        Dim Targetpoint As Point = Senderdevice.PointToClient(New Point(e.X, e.Y))
        ' Scroll the list when the user drags to the top or bottom
        If Targetpoint.Y < 20 Then
            EKANZ.ActiveRowScrollRegion.Scroll(UltraWinGrid.RowScrollAction.LineUp)
        ElseIf Targetpoint.Y > (Senderdevice.Height - 20) Then
            EKANZ.ActiveRowScrollRegion.Scroll(UltraWinGrid.RowScrollAction.LineDown)
        End If
    End Sub


    ' Dragging Zeilen verschieben im Grid beim Drop aufsetzen der Zeilen , Gridzeile auslesen
    Private Sub EKANZ_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EKANZ.DragDrop

        Dim TargetRow As Integer
        Dim Targetpoint As Point = EKANZ.PointToClient(New Point(e.X, e.Y))
        ' GetContext with True also searches parent elements, so a drop anywhere on a cell
        ' resolves to its row. A drop on a header or on empty space gives Nothing and nothing is
        ' moved.
        Dim Currentelement As Infragistics.Win.UIElement = EKANZ.DisplayLayout.UIElement.ElementFromPoint(Targetpoint)
        Dim Currentrow As Infragistics.Win.UltraWinGrid.UltraGridRow = TryCast(Currentelement.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow), True), Infragistics.Win.UltraWinGrid.UltraGridRow)
        If Currentrow IsNot Nothing Then
            ' The target index is taken once, and every selected row is moved to that same index
            ' in turn, in the order of the selection collection.
            TargetRow = Currentrow.Index
            ' Get the datasource of the UltraGrid
            Dim SelectedRows As UltraWinGrid.SelectedRowsCollection = CType(e.Data.GetData(GetType(UltraWinGrid.SelectedRowsCollection)), SelectedRowsCollection)
            If SelectedRows Is Nothing Then Exit Sub
            Dim sraenum As RowEnumerator = SelectedRows.GetEnumerator()
            Dim SelectedDataRow As UltraGridRow
            While sraenum.MoveNext()
                SelectedDataRow = TryCast(sraenum.Current, UltraGridRow)
                EKANZ.Rows.Move(SelectedDataRow, TargetRow)
            End While
        End If
    End Sub

    Private Sub EKANZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EKANZ.Leave
    End Sub
#End Region

#Region "F8 Button"
    ''' <summary>
    ''' Entering the grid re-enables the F8 button.
    ''' </summary>
    Private Sub EKANZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EKANZ.Enter
        If F8.Enabled = False Then
            F8.Enabled = True
        End If
    End Sub

#End Region

#Region "DELEte ROW"

    Private Sub EKANZ_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles EKANZ.MouseDown
        Dim Anzahl As Integer
        Dim Meldung As String
        ' Only the right mouse button goes on to the delete prompt. Every other button returns at
        ' once.
        Select Case (e.Button)
            Case Windows.Forms.MouseButtons.Right               ' rechte Maustaste
            Case Windows.Forms.MouseButtons.Left                ' linke Maustaste
                Exit Sub
            Case Else
                Exit Sub
        End Select
        ' The selected rows are counted first, so that the prompt can state their number and no
        ' prompt appears when none are selected.
        Anzahl = 0
        For Each ROW As UltraGridRow In EKANZ.Rows
            If ROW.Selected = True Then
                Anzahl += 1
            End If
        Next
        Meldung = ""
        If Anzahl = 0 Then
            Exit Sub
        End If
        If Anzahl = 1 Then
            Meldung = "Soll die markierte Zeile gelöscht werden?"
        Else
            Meldung = "Sollen die '" & CStr(Anzahl) & "' markierten Zeilen gelöscht werden?"
        End If
        ' The dialog text is built from scratch. It puts the question under T0, the captions
        ' "Nein" and "OK" under B0 and B1, and "?" under BI, and clears the other T and B slots.
        ASKText = ""

        PutItemID(ASKText, "T0", Meldung)
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")

        PutItemID(ASKText, "B0", "Nein")
        PutItemID(ASKText, "B1", "OK")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")

        PutItemID(ASKText, "BI", "?")

        ' DollarStatus is reset before ASK runs. A result of 1 aborts without deleting anything.
        DollarStatus = 0
        Call ASK()
        If DollarStatus = 1 Then
            Exit Sub
        End If

        Try
            ' The button is checked again here, but only the right button can reach this point.
            Select Case (e.Button)
                Case Windows.Forms.MouseButtons.Right               ' rechte Maustaste
                    ' vorher via For each die Anzahl bzw ID merken, fuer Frage ob sicher
                    'Löschen der markierten Zeile
                    For I As Integer = EKANZ.Rows.Count - 1 To 0 Step -1
                        ' The loop runs from the last index down to 0, so deleting a row never
                        ' shifts the indexes still to be visited. Delete(False) removes each row
                        ' without the grid's own confirmation prompt.
                        Dim ROW As UltraGridRow = EKANZ.Rows(I)
                        If ROW.Selected = True Then
                            ROW.Delete(False)
                        End If
                    Next
                Case Windows.Forms.MouseButtons.Left                ' linke Maustaste

            End Select
        Catch ex As Exception
            ' A failed delete is reported through Fehlermeldung with the current stack trace. Any
            ' rows not yet deleted stay in the grid.
            Dim f As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
        End Try

        ' This runs whether or not the deletion succeeded, and clears the selection on every row
        ' that is left.
        For Each ROW As UltraGridRow In EKANZ.Rows
            If ROW.Selected = True Then
                ROW.Selected = False
            End If
        Next

    End Sub

#End Region

End Class
