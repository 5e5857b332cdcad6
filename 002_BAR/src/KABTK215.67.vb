' Keyboard, drag-and-drop, focus and right-click handlers for the EKTTL grid, which work together
' with the TLEKT grid. Keys move the active cell between columns and rows and reopen edit mode,
' using the tsm_AUF_MIT_ART and tsm_AUF_MIT_SNR menu checks to pick the entry column of a new row.
' Dragging selected rows reorders them. While EKTTL has focus, TLEKT is disabled and its row
' matching tlekt_tnr_akt is reselected. A right-click deletion reads that TNR from
' TLEKT.ActiveRow, so the Enter handler must run first.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub EKTTL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EKTTL.KeyDown
        Try
            ' With no active cell, reading Column throws and the Catch exits. Comparing the key to
            ' Nothing also exits when the key is an empty string.
            If EKTTL.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally

        End Try
        ' Only paths that reach the end of the Select clear this flag again; the early Exit Sub
        ' branches leave it True.
        StartMerker = True
        ' Shift+Tab from SNR jumps to SDA in the same row; from any other column it steps back one
        ' cell. Setting Handled stops the grid's own Shift+Tab handling.
        If e.KeyCode = Keys.Tab AndAlso e.Modifiers = Keys.Shift Then
            KeineEvents = False
            If EKTTL.ActiveCell.Column.Key = "SNR" Then
                EKTTL.ActiveRow.Cells("SDA").Activated = True
            Else
                EKTTL.PerformAction(UltraGridAction.PrevCell, True, True)
            End If
            EKTTL.PerformAction(UltraGridAction.EnterEditMode, False, False)
            KeineEvents = False
            e.Handled = True
            Exit Sub
        End If

        ' KeyValue is the plain key code, so modifiers such as Shift do not change which case is
        ' taken here.
        Select Case e.KeyValue
            ' Leaving Handled False lets the grid or the open editor delete as usual.
            Case Keys.Delete
                e.Handled = False
            Case Keys.Up
                ' In KA_ the grid handles Up itself.
                If EKTTL.ActiveCell.Column.Key = "KA_" Then Exit Sub
                If EKTTL.ActiveCell.Column.Key = "SNR" Then
                    EKTTL.ActiveRow.Cells("SDA").Activated = True
                    EKTTL.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    Exit Sub
                End If
                ' Up from ENR wraps to RAL in the row above, so ENR and RAL act as a row's first
                ' and last stops.
                If EKTTL.ActiveCell.Column.Key = "ENR" Then
                    EKTTL.PerformAction(UltraGridAction.PrevRow, False, False)
                    EKTTL.ActiveRow.Cells("RAL").Activated = True
                    e.Handled = True
                Else
                    EKTTL.PerformAction(UltraGridAction.PrevCell, True, True)
                    EKTTL.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                End If
            ' Right, Left, End, the IME keys, Space and Home get no special handling and keep the
            ' grid's default behaviour.
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
                ' PageDown and PageUp move one row and pick the entry column. SDA is used when
                ' tsm_AUF_MIT_ART is checked, even if tsm_AUF_MIT_SNR is also checked. SNR is used
                ' when only tsm_AUF_MIT_SNR is checked, and BEZ when neither is.
                EKTTL.PerformAction(UltraGridAction.NextRow, False, False)
                If tsm_AUF_MIT_ART.Checked Then
                    EKTTL.ActiveRow.Cells("SDA").Activated = True
                ElseIf tsm_AUF_MIT_SNR.Checked Then
                    EKTTL.ActiveRow.Cells("SNR").Activated = True
                Else
                    EKTTL.ActiveRow.Cells("BEZ").Activated = True
                End If
                EKTTL.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.PageUp
                EKTTL.PerformAction(UltraGridAction.PrevRow, False, False)
                If tsm_AUF_MIT_ART.Checked Then
                    EKTTL.ActiveRow.Cells("SDA").Activated = True
                ElseIf tsm_AUF_MIT_SNR.Checked Then
                    EKTTL.ActiveRow.Cells("SNR").Activated = True
                Else
                    EKTTL.ActiveRow.Cells("BEZ").Activated = True
                End If
                EKTTL.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Enter
                ' Enter in RAL, the last stop, starts the next row at the chosen entry column; in
                ' any other column it advances one cell.
                If EKTTL.ActiveCell.Column.Key = "RAL" Then
                    EKTTL.PerformAction(UltraGridAction.NextRow, False, False)
                    If tsm_AUF_MIT_ART.Checked Then
                        EKTTL.ActiveRow.Cells("SDA").Activated = True
                    ElseIf tsm_AUF_MIT_SNR.Checked Then
                        EKTTL.ActiveRow.Cells("SNR").Activated = True
                    Else
                        EKTTL.ActiveRow.Cells("BEZ").Activated = True
                    End If
                    EKTTL.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                Else
                    EKTTL.PerformAction(UltraGridAction.NextCell, True, True)
                    EKTTL.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                End If
            Case Keys.Down
                ' Down mirrors Enter, except that in KA_ the grid handles the key itself.
                If EKTTL.ActiveCell.Column.Key = "KA_" Then Exit Sub
                If EKTTL.ActiveCell.Column.Key = "RAL" Then
                    EKTTL.PerformAction(UltraGridAction.NextRow, False, False)
                    If tsm_AUF_MIT_ART.Checked Then
                        EKTTL.ActiveRow.Cells("SDA").Activated = True
                    ElseIf tsm_AUF_MIT_SNR.Checked Then
                        EKTTL.ActiveRow.Cells("SNR").Activated = True
                    Else
                        EKTTL.ActiveRow.Cells("BEZ").Activated = True
                    End If
                    EKTTL.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                Else
                    EKTTL.PerformAction(UltraGridAction.NextCell, True, True)
                    EKTTL.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                End If
            Case Keys.Escape
                ' Escape calls L_ENDE and swallows the key.
                L_ENDE()
                e.Handled = True
            Case Keys.End
            Case Keys.IMEConvert
            Case Keys.IMENonconvert
            Case Keys.IMEAccept
            Case Keys.IMEModeChange
            Case Keys.Space
            Case Keys.Home
        End Select
        StartMerker = False
    End Sub

    Private Sub EKTTL_SelectionDrag(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles EKTTL.SelectionDrag
        ' The drag payload is the grid's selected-rows collection; EKTTL_DragDrop reads it back by
        ' that same type.
        EKTTL.DoDragDrop(EKTTL.Selected.Rows, DragDropEffects.Move)
    End Sub

    Private Sub EKTTL_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EKTTL.DragOver
        Dim grid As Infragistics.Win.UltraWinGrid.UltraGrid
        Dim gridPos As Point

        ' The effect is always Move, so a drop is accepted anywhere over the grid.
        e.Effect = DragDropEffects.Move
        grid = TryCast(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
        gridPos = grid.PointToClient(New System.Drawing.Point(e.X, e.Y))

        ' The list auto-scrolls near the edges. For a grid 300 pixels high, a pointer at client Y
        ' 290 is above 280 and scrolls down one line, and Y 10 scrolls up one line.
        If gridPos.Y < 20 Then
            EKTTL.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        ElseIf gridPos.Y > grid.Height - 20 Then
            EKTTL.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
        End If
    End Sub

  Private Sub EKTTL_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EKTTL.DragDrop
    Dim UI As UIElement
    Dim Zeile As UltraGridRow
    Dim Nach_Zeile As Int32

    ' Screen coordinates are converted to client coordinates to hit-test the UI element under the
    ' drop point.
    UI = EKTTL.DisplayLayout.UIElement.ElementFromPoint(EKTTL.PointToClient(New Point(e.X, e.Y)))
    Zeile = TryCast(UI.GetContext(GetType(UltraGridRow), True), UltraGridRow)

    ' A drop not over a row finds no row context and changes nothing.
    If Not Zeile Is Nothing Then
      ' The target index is taken once, before any row moves, and each selected row is moved to it
      ' in enumeration order.
      Nach_Zeile = Zeile.Index

      Dim UGridSelectedRowsCollection As SelectedRowsCollection
      Dim UGridRowEnumerator As RowEnumerator
      Dim UGridRow As UltraGridRow

      UGridSelectedRowsCollection = CType(e.Data.GetData(GetType(SelectedRowsCollection)), SelectedRowsCollection)
      UGridRowEnumerator = UGridSelectedRowsCollection.GetEnumerator()

      While UGridRowEnumerator.MoveNext()
        UGridRow = UGridRowEnumerator.Current
        EKTTL.Rows.Move(UGridRow, Nach_Zeile)
      End While
    End If
  End Sub

    Private Sub EKTTL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EKTTL.Leave
        ' TLEKT is disabled only while EKTTL has focus.
        TLEKT.Enabled = True
    End Sub

    Private Sub EKTTL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EKTTL.Enter
        TLEKT.Enabled = False
        Try
            Dim UGridRowEnumerator As RowEnumerator
            Dim UGridRow As UltraGridRow
            ' The TLEKT row whose TNR, converted with iBSInt, equals tlekt_tnr_akt becomes
            ' selected and active. The search stops at the first match, and with no match the
            ' current row stays.
            UGridRowEnumerator = TLEKT.Rows.GetEnumerator()
            While UGridRowEnumerator.MoveNext()
                UGridRow = UGridRowEnumerator.Current
                If iBSInt(UGridRow.Cells("TNR").Value) = tlekt_tnr_akt Then
                    UGridRow.Selected = True
                    UGridRow.Activated = True
                    Exit While
                End If
            End While
        Catch ex As Exception
            ' Errors are passed to GL.Fehlermeldung, and the handler ends.
            Dim FM As GL.Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try
    End Sub

    Private Sub EKTTL_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles EKTTL.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                Dim i As Integer = 0
                Dim UGridRowEnumerator As RowEnumerator
                Dim UGridRow As UltraGridRow
                UGridRowEnumerator = EKTTL.Rows.GetEnumerator()
                ' The selected rows are counted first; with none selected, a right-click does
                ' nothing.
                While UGridRowEnumerator.MoveNext()
                    UGridRow = UGridRowEnumerator.Current
                    If UGridRow.Selected Then
                        i = i + 1
                    End If
                End While
                If i = 0 Then Exit Sub
                ' The question and deletion run only when F8.Enabled is True.
                If F8.Enabled = True Then
                    ASKText = ""
                    ' ASKText is filled by item ID for BAR_Subs.ASK. T0 holds the question with
                    ' the selected-row count and B0/B1 hold the button captions; the empty T and B
                    ' items are still set explicitly.
                    PutItemID(ASKText, "T0", "Soll(en) die '" & i & "' Einzelkosten gelöscht werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Abbruch")
                    PutItemID(ASKText, "B1", "OK")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    ' DollarStatus is reset before ASK; a value of 1 after it ends the handler
                    ' without deleting.
                    DollarStatus = 0
                    BAR_Subs.ASK()
                    If DollarStatus = 1 Then Exit Sub
                    UGridRowEnumerator = EKTTL.Rows.GetEnumerator()
                    While UGridRowEnumerator.MoveNext()
                        UGridRow = UGridRowEnumerator.Current
                        If UGridRow.Selected Then
                            ' Each selected row gets its own command. A failure on one row is
                            ' reported and the loop continues with the next.
                            Dim cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand
                            Try
                                cmd.Connection = cnnPGMKAIBS
                                cmd.Parameters.Clear()
                                ' ODBC uses positional ? markers, so the Add calls must stay in
                                ' the same order as the markers; the parameter names are not
                                ' matched. The TL key comes from TLEKT.ActiveRow and NR from the
                                ' row's ENR cell.
                                cmd.CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? AND NR = ?"
                                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = LEPO
                                cmd.Parameters.Add("TL", Odbc.OdbcType.Int).Value = iBSInt(TLEKT.ActiveRow.Cells("TNR").Value)
                                cmd.Parameters.Add("NR", Odbc.OdbcType.Int).Value = iBSInt(UGridRow.Cells("ENR").Value)
                                cmd.CommandType = CommandType.Text

                                cmd.ExecuteNonQuery()
                            Catch ex As Exception
                                Dim FM As GL.Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False, "")
                            Finally
                                If (Not cmd Is Nothing) Then
                                    cmd.Dispose()
                                End If
                            End Try
                        End If
                    End While
                    ' After all deletions, L_ANZ_EKTTL is called with LEPO and the active TLEKT
                    ' TNR, and then F8 is clicked.
                    L_ANZ_EKTTL(LEPO, iBSInt(TLEKT.ActiveRow.Cells("TNR").Value))
                    F8.PerformClick()
                End If
            ' Left clicks get no special handling here.
            Case Windows.Forms.MouseButtons.Left
        End Select
    End Sub

End Class
