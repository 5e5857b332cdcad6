' Handles the keyboard, mouse, focus and resize events of the ZIANZ grid on the KABKO113 form.
' Resizing a ZIANZ row copies its height to PRANZ, QUANZ and ZIANZ so the three grids line up.
' Activating a row copies its LANG cell into LANG_Z unless ScrollenAktiv is set. The key handling
' keeps the user in edit mode while moving between rows, jumps to the first or last row in the
' same column, and routes F6 to the F6 button. Leaving edit mode in an ST1 to ST5 column can fill
' that value into every later row, when tsm_AUST is checked and StartMerker is false.
Imports GL

Partial Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Keeps all three grids at the same row height, taken from the resized row of ZIANZ after a
    ''' resize.
    ''' </summary>
    Private Sub ZIANZ_AfterRowResize(ByVal sender As Object, _
                              ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles ZIANZ.AfterRowResize
        ' The height is also kept in zianz_zh. All three overrides, including ZIANZ's own, get the
        ' same value, so rows shown later in any grid match the resized one.
        zianz_zh = e.Row.Height
        PRANZ.DisplayLayout.Override.DefaultRowHeight = zianz_zh
        QUANZ.DisplayLayout.Override.DefaultRowHeight = zianz_zh
        ZIANZ.DisplayLayout.Override.DefaultRowHeight = zianz_zh
    End Sub

    Private Sub ZIANZ_GotFocus(ByVal sender As Object, _
                           ByVal e As System.EventArgs) Handles ZIANZ.GotFocus
        Call iBS_SetStatusText("Wählen Sie die Position")
        ' Refresh repaints the form at once, so the new status text shows as soon as the grid
        ' takes focus.
        Me.Refresh()
    End Sub

    Private Sub ZIANZ_MouseClick(ByVal sender As Object, _
                         ByVal e As System.Windows.Forms.MouseEventArgs) Handles ZIANZ.MouseClick
    End Sub
    Private Sub ZIANZ_AfterRowActivate(ByVal sender As Object, _
                                     ByVal e As System.EventArgs) Handles ZIANZ.AfterRowActivate
        ' While ScrollenAktiv is True, row changes leave LANG_Z as it was.
        If ScrollenAktiv = True Then Exit Sub

        ' ActiveRow can be Nothing, for example when no row is active, and reading its Cells would
        ' then fail.
        If ZIANZ.ActiveRow Is Nothing Then Exit Sub

        LANG_Z.Text = iBSStr(ZIANZ.ActiveRow.Cells("LANG").Value).Trim
    End Sub


    Private Sub ZIANZ_MouseDown(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.MouseEventArgs) Handles ZIANZ.MouseDown
        ' A right click deactivates the current cell. A left click takes no action here.
        Select Case e.Button
            Case MouseButtons.Right
                ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)
            Case MouseButtons.Left
        End Select
    End Sub
    Private Sub ZIANZ_KeyDown(ByVal sender As Object, _
                              ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZIANZ.KeyDown
        ' KeyValue holds Windows key codes: 38 Up, 40 Down, 39 Right, 37 Left, 33 Page Up, 34 Page
        ' Down, 36 Home, 35 End, 13 Enter, 117 F6. Up and Down move one cell and reopen the editor
        ' so typing can continue. For these two keys e.Handled is not set.
        Select Case e.KeyValue
            Case 38 ' Oben
                Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell)
                Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
            Case 40 ' Unten
                Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell)
                Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)


            Case 39 ' rechts

            Case 37 ' links

            ' Page Up uses FirstRowFirstColumn, which reaches the top row but also moves to the
            ' first column. The code then reselects the column that was active (ST5 to ST1 or POS)
            ' on the new ActiveRow and reopens the editor. In any other column nothing happens
            ' here and the key is not marked handled.
            Case 33
                ' With no active cell there is no column to return to, so the key is left to the
                ' grid.
                If ZIANZ.ActiveCell Is Nothing Then Exit Select
                If ZIANZ.ActiveCell.Column.Key = "ST5" Then
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowFirstColumn, True, True)
                    Me.ZIANZ.ActiveCell = ZIANZ.ActiveRow.Cells("ST5")
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    e.Handled = True

                ElseIf ZIANZ.ActiveCell.Column.Key = "ST4" Then
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowFirstColumn, True, True)
                    Me.ZIANZ.ActiveCell = ZIANZ.ActiveRow.Cells("ST4")
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    e.Handled = True

                ElseIf ZIANZ.ActiveCell.Column.Key = "ST3" Then
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowFirstColumn, True, True)
                    Me.ZIANZ.ActiveCell = ZIANZ.ActiveRow.Cells("ST3")
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    e.Handled = True


                ElseIf ZIANZ.ActiveCell.Column.Key = "ST2" Then
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowFirstColumn, True, True)
                    Me.ZIANZ.ActiveCell = ZIANZ.ActiveRow.Cells("ST2")
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    e.Handled = True

                ElseIf ZIANZ.ActiveCell.Column.Key = "ST1" Then
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowFirstColumn, True, True)
                    Me.ZIANZ.ActiveCell = ZIANZ.ActiveRow.Cells("ST1")
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    e.Handled = True

                ElseIf ZIANZ.ActiveCell.Column.Key = "POS" Then
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowFirstColumn, True, True)
                    Me.ZIANZ.ActiveCell = ZIANZ.ActiveRow.Cells("POS")
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    e.Handled = True

                End If

            ' Page Down mirrors Page Up using LastRowLastColumn and lands on the last row in the
            ' same column. For example, from ST3 on row 2 of 10 the cursor ends in ST3 of row 10,
            ' in edit mode.
            Case 34
                If ZIANZ.ActiveCell Is Nothing Then Exit Select
                If ZIANZ.ActiveCell.Column.Key = "ST5" Then
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowLastColumn, True, True)
                    Me.ZIANZ.ActiveCell = ZIANZ.ActiveRow.Cells("ST5")
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    e.Handled = True

                ElseIf ZIANZ.ActiveCell.Column.Key = "ST4" Then
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowLastColumn, True, True)
                    Me.ZIANZ.ActiveCell = ZIANZ.ActiveRow.Cells("ST4")
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    e.Handled = True

                ElseIf ZIANZ.ActiveCell.Column.Key = "ST3" Then
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowLastColumn, True, True)
                    Me.ZIANZ.ActiveCell = ZIANZ.ActiveRow.Cells("ST3")
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    e.Handled = True


                ElseIf ZIANZ.ActiveCell.Column.Key = "ST2" Then
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowLastColumn, True, True)
                    Me.ZIANZ.ActiveCell = ZIANZ.ActiveRow.Cells("ST2")
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    e.Handled = True

                ElseIf ZIANZ.ActiveCell.Column.Key = "ST1" Then
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowLastColumn, True, True)
                    Me.ZIANZ.ActiveCell = ZIANZ.ActiveRow.Cells("ST1")
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    e.Handled = True

                ElseIf ZIANZ.ActiveCell.Column.Key = "POS" Then
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowLastColumn, True, True)
                    Me.ZIANZ.ActiveCell = ZIANZ.ActiveRow.Cells("POS")
                    Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    e.Handled = True

                End If


            Case 36 ' Pos1

            ' Enter moves down like the Down arrow. It is marked handled so that the grid does not
            ' also act on it.
            Case 13 ' Enter
                Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell)
                Me.ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                e.Handled = True
            Case 117 ' F6
                ' F6 in the grid does the same as clicking the F6 button.
                F6.PerformClick()
                e.Handled = True
            Case 35

        End Select

    End Sub

    Private Sub ZIANZ_AfterExitEditMode(sender As System.Object, e As System.EventArgs) Handles ZIANZ.AfterExitEditMode
        ' Nothing is copied while StartMerker is set or while the tsm_AUST menu item is unchecked.
        If StartMerker Then Exit Sub

        If Not tsm_AUST.Checked Then Exit Sub

        ' This relies on the grid having an active row and cell when edit mode ends. The column
        ' key is lowercased to match the lowercase cases below.
        Dim i As Integer = iBSInt(ZIANZ.ActiveRow.Index)
        Dim Spaltenname As String = ZIANZ.ActiveCell.Column.Key.ToLower

        ' The edited ST value is written into every row below the current one in the same column,
        ' overwriting what those rows held. Rows above are not touched. For example, editing ST2
        ' on row index 3 of 8 rows writes that value into rows 4 to 7. On the last row the loop
        ' runs zero times. POS and other columns are never copied down.
        Select Case Spaltenname
            Case "st5"
                Dim KEY As String = iBSStr(ZIANZ.ActiveRow.Cells("ST5").Value)
                For j As Integer = i + 1 To ZIANZ.Rows.Count - 1
                    ZIANZ.Rows(j).Cells("ST5").Value = KEY
                Next
            Case "st4"
                Dim KEY As String = iBSStr(ZIANZ.ActiveRow.Cells("ST4").Value)
                For j As Integer = i + 1 To ZIANZ.Rows.Count - 1
                    ZIANZ.Rows(j).Cells("ST4").Value = KEY
                Next
            Case "st3"
                Dim KEY As String = iBSStr(ZIANZ.ActiveRow.Cells("ST3").Value)
                For j As Integer = i + 1 To ZIANZ.Rows.Count - 1
                    ZIANZ.Rows(j).Cells("ST3").Value = KEY
                Next
            Case "st2"
                Dim KEY As String = iBSStr(ZIANZ.ActiveRow.Cells("ST2").Value)
                For j As Integer = i + 1 To ZIANZ.Rows.Count - 1
                    ZIANZ.Rows(j).Cells("ST2").Value = KEY
                Next
            Case "st1"
                Dim KEY As String = iBSStr(ZIANZ.ActiveRow.Cells("ST1").Value)
                For j As Integer = i + 1 To ZIANZ.Rows.Count - 1
                    ZIANZ.Rows(j).Cells("ST1").Value = KEY
                Next
        End Select
    End Sub


End Class
