' Maintains the project favorites of the menu form. The PVANZ grid holds one favorite per row as a
' "firm/number" line followed by description lines. Activating a favorite cell can make it the
' current project through BAR_Global.PROJEKT_NR, which L_LESE_PR turns into the window title and
' the selection in PRANZ. L_SETZE_PF writes the grid order into ten slots of the user's KAUSERZ
' row, and drag and drop in PVANZ changes that order. L_LESE_PR and L_LESE_PF share the connection
' cnnPGMKAIBS and both replace daKABPRO's select command and the dtKABPRO table.
Imports System.Drawing.Printing
Imports System.Data.Odbc
Imports combit.ListLabel27
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports iBSGLModule
Imports VS
Imports System.Drawing.Design

Partial Public Class iBSMENU
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Loads the current user's KAUSERZ row, clears its ten favorite slots and refills them from
    ''' the PVANZ rows in grid order before saving. The slot order is P1 through P9, then P0 as the
    ''' tenth.
    ''' </summary>
    Private Sub L_SETZE_PF()
        Dim cmd As New OdbcCommand
        Dim cb As OdbcCommandBuilder
        Dim i As Integer
        Dim PRO() As String, PRONR() As String
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAUSERZ.SelectCommand = cmd
            daKAUSERZ.Fill(dtKAUSERZ)
        Catch ex As Exception
            Dim stack1 As New StackTrace()
            Dim _Fehler As New GL.Fehlermeldung(stack1, ex, False, "")
            cmd.Dispose()
            Exit Sub
        Finally
        End Try

        ' Nun können wir uns die automatisch generierten Insert-, Update- und Delete-Befehle geben lassen.
        cb = New OdbcCommandBuilder(daKAUSERZ)
        ' The builder derives these commands from the select command assigned above, so the fill
        ' must come first. Passing True names the parameters after the columns.
        daKAUSERZ.InsertCommand = cb.GetInsertCommand(True)
        daKAUSERZ.UpdateCommand = cb.GetUpdateCommand(True)
        daKAUSERZ.DeleteCommand = cb.GetDeleteCommand(True)

        ' Every slot is cleared before refilling, so a favorite removed from the grid also leaves
        ' the table. Only the first row of dtKAUSERZ is written.
        dtKAUSERZ.Rows(0).Item("P1_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P1_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P2_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P2_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P3_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P3_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P4_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P4_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P5_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P5_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P6_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P6_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P7_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P7_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P8_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P8_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P9_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P9_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P0_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P0_PROJEKT") = ""

        i = 0
        Try
            ' Example: a cell "1/4711" & vbCrLf & "Hall" gives PRO(0) = "1/4711" and PRO(1) =
            ' "Hall". PRONR is then {"1", "4711"}, so the slot gets firm 1 and project "4711".
            For Each _row As UltraGridRow In PVANZ.Rows
                PRO = GL.GLModule.iBSStr(_row.Cells("PRO").Value).Split(vbCrLf)
                PRONR = PRO(0).Split("/")
                Try
                    ' A cell with no second line makes PRO(1) throw. A cell without "/" makes
                    ' PRONR(1) throw. Either exception is swallowed by the inner catch, so the row
                    ' is skipped and does not use up a slot. A blank description also skips the
                    ' row.
                    If PRO(1) <> "" Then
                        ' i counts the slots already filled. Once it reaches 10 no branch matches,
                        ' so any rows beyond the tenth are ignored.
                        If i = 0 Then
                            dtKAUSERZ.Rows(0).Item("P1_FIRMA") = GL.GLModule.iBSInt(PRONR(0))
                            dtKAUSERZ.Rows(0).Item("P1_PROJEKT") = GL.GLModule.iBSStr(PRONR(1)).Trim
                            i += 1
                        ElseIf i = 1 Then
                            dtKAUSERZ.Rows(0).Item("P2_FIRMA") = GL.GLModule.iBSInt(PRONR(0))
                            dtKAUSERZ.Rows(0).Item("P2_PROJEKT") = GL.GLModule.iBSStr(PRONR(1)).Trim
                            i += 1
                        ElseIf i = 2 Then
                            dtKAUSERZ.Rows(0).Item("P3_FIRMA") = GL.GLModule.iBSInt(PRONR(0))
                            dtKAUSERZ.Rows(0).Item("P3_PROJEKT") = GL.GLModule.iBSStr(PRONR(1)).Trim
                            i += 1
                        ElseIf i = 3 Then
                            dtKAUSERZ.Rows(0).Item("P4_FIRMA") = GL.GLModule.iBSInt(PRONR(0))
                            dtKAUSERZ.Rows(0).Item("P4_PROJEKT") = GL.GLModule.iBSStr(PRONR(1)).Trim
                            i += 1
                        ElseIf i = 4 Then
                            dtKAUSERZ.Rows(0).Item("P5_FIRMA") = GL.GLModule.iBSInt(PRONR(0))
                            dtKAUSERZ.Rows(0).Item("P5_PROJEKT") = GL.GLModule.iBSStr(PRONR(1)).Trim
                            i += 1
                        ElseIf i = 5 Then
                            dtKAUSERZ.Rows(0).Item("P6_FIRMA") = GL.GLModule.iBSInt(PRONR(0))
                            dtKAUSERZ.Rows(0).Item("P6_PROJEKT") = GL.GLModule.iBSStr(PRONR(1)).Trim
                            i += 1
                        ElseIf i = 6 Then
                            dtKAUSERZ.Rows(0).Item("P7_FIRMA") = GL.GLModule.iBSInt(PRONR(0))
                            dtKAUSERZ.Rows(0).Item("P7_PROJEKT") = GL.GLModule.iBSStr(PRONR(1)).Trim
                            i += 1
                        ElseIf i = 7 Then
                            dtKAUSERZ.Rows(0).Item("P8_FIRMA") = GL.GLModule.iBSInt(PRONR(0))
                            dtKAUSERZ.Rows(0).Item("P8_PROJEKT") = GL.GLModule.iBSStr(PRONR(1)).Trim
                            i += 1
                        ElseIf i = 8 Then
                            dtKAUSERZ.Rows(0).Item("P9_FIRMA") = GL.GLModule.iBSInt(PRONR(0))
                            dtKAUSERZ.Rows(0).Item("P9_PROJEKT") = GL.GLModule.iBSStr(PRONR(1)).Trim
                            i += 1
                        ElseIf i = 9 Then
                            dtKAUSERZ.Rows(0).Item("P0_FIRMA") = GL.GLModule.iBSInt(PRONR(0))
                            dtKAUSERZ.Rows(0).Item("P0_PROJEKT") = GL.GLModule.iBSStr(PRONR(1)).Trim
                            i += 1
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            ' If walking the grid fails, the method returns without calling Update, so the cleared
            ' and partly filled slots are not saved.
            cb.Dispose()
            cmd.Dispose()
            Exit Sub
        End Try
        Try
            ' Update sends the modified row through the builder's update command.
            daKAUSERZ.Update(dtKAUSERZ)
        Catch ex As Exception
            Dim stack1 As New StackTrace()
            Dim _Fehler As New GL.Fehlermeldung(stack1, ex, False, "")
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the project given by BAR_Global.PR_FIRMA and PROJEKT_NR. It shows the project in
    ''' the window title and marks its row in PRANZ.
    ''' </summary>
    Private Sub L_LESE_PR()
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            ' A fresh table replaces dtKABPRO on every call, so rows from an earlier lookup,
            ' including one made by L_LESE_PF, are discarded.
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
            If dtKABPRO.Rows.Count = 0 Then
                ' When the project is not found, the title keeps the firm and user and appends a
                ' not-found note. It adds an "[MSS]" marker for that database type. The PRANZ
                ' selection is left unchanged in this case.
                If AppVar.DBIBS_DBTYP = "MSS" Then
                    Me.Text = Me_Text & " · [MSS] · " & AppVar.FIRMA & " - " & AppVar.BEZ_FIRMA & " · " & AppVar.BENUTZERNAME & "***Projekt '" & BAR_Global.PROJEKT_NR & "' ist nicht vorhanden?"
                Else
                    Me.Text = Me_Text & " · " & AppVar.FIRMA & " - " & AppVar.BEZ_FIRMA & " · " & AppVar.BENUTZERNAME & "***Projekt '" & BAR_Global.PROJEKT_NR & "' ist nicht vorhanden?"
                End If
                Exit Sub
            End If
        Catch ex As Exception
            Dim stack1 As New StackTrace()
            Dim _Fehler As New GL.Fehlermeldung(stack1, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
        ' The success title shows the firm, the trimmed project number and KUBEZ1, but not the
        ' user name or the database marker.
        Me.Text = Me_Text & " · " & AppVar.FIRMA & " - " & AppVar.BEZ_FIRMA & " · " & GL.GLModule.iBSStr(BAR_Global.PROJEKT_NR).Trim & " | " & GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        ' The trimmed NUMMER of each row is compared with PROJEKT_NR as stored. The matching row
        ' becomes active and selected, and all other rows are cleared, so at most matching rows
        ' stay marked.
        For i As Integer = 0 To PRANZ.Rows.Count - 1
            If GL.GLModule.iBSStr(PRANZ.Rows(i).Cells("NUMMER").Value).Trim = BAR_Global.PROJEKT_NR Then
                Try
                    PRANZ.Rows(i).Activated = True
                    PRANZ.Rows(i).Selected = True
                Catch ex As Exception
                End Try
            Else
                Try
                    PRANZ.Rows(i).Activated = False
                    PRANZ.Rows(i).Selected = False
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a display text for the project given by firm and number and returns it in _kbez. It
    ''' starts from KUBEZ1 and adds further fields on separate lines when their PROFAV flags are
    ''' set.
    ''' </summary>
    Private Sub L_LESE_PF(ByRef _fnr As Integer, ByRef _pnr As String, ByRef _kbez As String)
        ' Cleared first, so if the query throws the caller gets an empty string. A project that is
        ' not found gives "***Projekt fehlt" instead.
        _kbez = ""
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = _fnr
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = _pnr
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
            If dtKABPRO.Rows.Count = 0 Then
                _kbez = "***Projekt fehlt"
                Exit Sub
            End If
        Catch ex As Exception
            Dim stack1 As New StackTrace()
            Dim _Fehler As New GL.Fehlermeldung(stack1, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
        _kbez = GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        ' Example: KUBEZ1 "Hall", KUBEZ2 "North", PROFAV_KUBEZ2 set and PROFAV_KUBEZ3 not set
        ' gives "Hall" & vbCrLf & "North". This is the same line layout that the PVANZ cells split
        ' on. An empty field adds no line even when its flag is set.
        If PROFAV_KUBEZ2 And GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim <> "" Then _kbez = _kbez & vbCrLf & GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
        If PROFAV_KUBEZ3 And GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim <> "" Then _kbez = _kbez & vbCrLf & GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
        If PROFAV_KUERZEL And GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUERZEL")).Trim <> "" Then _kbez = _kbez & vbCrLf & GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUERZEL")).Trim
    End Sub

    ''' <summary>
    ''' Runs when a favorite cell is activated. It asks whether to switch to that project, remove
    ''' the favorite or cancel. An empty favorite is instead filled with the project currently
    ''' active in PRANZ.
    ''' </summary>
    Private Sub PVANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles PVANZ.AfterCellActivate
        Dim PRO() As String, PRONR() As String
        Dim FNR As Integer = AppVar.FIRMA
        Dim PNR As String = If(PRANZ.ActiveRow Is Nothing, "", GL.GLModule.iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim)
        Try
            ' The value is split late-bound. If it is Nothing or not splittable, the handler does
            ' nothing.
            PRO = PVANZ.ActiveRow.Cells("PRO").Value.split(vbCrLf)
            PRONR = PRO(0).Split("/")
        Catch ex As Exception
            Exit Sub
        End Try
        Try
            ' A value without a second line, for example an empty string, makes PRO(1) throw. The
            ' catch below then stores the active PRANZ row as PR_FIRMA/NUMMER plus KUBEZ1 into the
            ' cell and ends without switching projects.
            If PRO(1) <> "" Then
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Soll das Projekt:")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", PRONR(1) & " " & PRO(1))
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "zum aktuellen Projekt gemacht werden?")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Nein, Projekt aus der Auswahl entfernen")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "Abbruch")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
                ' Reset before asking, so a status left over from an earlier dialog cannot be
                ' taken as the answer.
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                ' Status 1 falls through to the switch below. Status 2 clears the cell, matching
                ' the B1 text that offers removal. Any other status ends the handler unchanged.
                If BAR_Global.DollarStatus = 1 Then
                ElseIf BAR_Global.DollarStatus = 2 Then
                    PVANZ.ActiveRow.Cells("PRO").Value = Nothing
                    Exit Sub
                Else
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' Projekt fehlt !
            PVANZ.ActiveRow.Cells("PRO").Value = BAR_Global.PR_FIRMA & "/" & GL.GLModule.iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value) & vbCrLf & GL.GLModule.iBSStr(PRANZ.ActiveRow.Cells("KUBEZ1").Value)
            Exit Sub
        End Try

        ' Marks the PRANZ row whose number equals the favorite's number and scrolls it into view.
        ' All other rows are deactivated.
        For Each _row As UltraGridRow In PRANZ.Rows
            If GL.GLModule.iBSStr(_row.Cells("NUMMER").Value).Trim = GL.GLModule.iBSStr(PRONR(1)).Trim Then
                _row.Activated = True
                _row.Selected = True
                PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(PRANZ.ActiveRow)
            Else
                _row.Activated = False
                _row.Selected = False
            End If
        Next
        ' L_LESE_PR reads PROJEKT_NR, so it must be assigned before that call. The number is taken
        ' untrimmed, while the firm part goes to L_PR_AKT as _mf.
        BAR_Global.PROJEKT_NR = PRONR(1)
        L_LESE_PR()
        L_PR_AKT("N", _mf:=PRONR(0))
        ' All PVANZ rows are cleared first, so the loop below leaves at most one favorite marked.
        For i As Integer = 0 To PVANZ.Rows.Count - 1
            Try
                PVANZ.Rows(i).Activated = False
                PVANZ.Rows(i).Selected = False
            Catch ex As Exception
            End Try
        Next
        For i As Integer = 0 To PVANZ.Rows.Count - 1
            Try
                ' The project part of each cell's first line is compared exactly, and the first
                ' matching row wins.
                If GL.GLModule.iBSStr(PVANZ.Rows(i).Cells("PRO").Value).Split(vbCrLf)(0).Split("/")(1).Trim = GL.GLModule.iBSStr(BAR_Global.PROJEKT_NR).Trim Then
                    PVANZ.Rows(i).Activated = True
                    PVANZ.Rows(i).Selected = True
                    Exit For
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Stores the first row's height as PVANZ_ZH whichever row was resized. Resizes while
    ''' StartMerker is set are ignored.
    ''' </summary>
    Private Sub PVANZ_AfterRowResize(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles PVANZ.AfterRowResize
        If StartMerker Then Exit Sub
        ' Rows(0) exists here because a row has just been resized.
        PVANZ_ZH = GL.GLModule.iBSInt(PVANZ.Rows(0).Height)
    End Sub

    Private Sub PVANZ_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PVANZ.MouseMove
        ' The form is repainted on every mouse move so the hint shows at once.
        Me.iBS_SetStatusText("Zum Verschieben der Zeilen: Links klicken, dann bei gedrückter Maustaste verschieben [PVANZ]")
        Me.Refresh()
        Exit Sub
    End Sub

    ''' <summary>
    ''' A right click leaves edit mode in the favorites grid without Shift or Ctrl semantics. A left
    ''' click gets default grid handling, and other buttons are ignored.
    ''' </summary>
    Private Sub PVANZ_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PVANZ.MouseDown
        Select Case e.Button
            Case MouseButtons.Right
                PVANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                Exit Sub
            Case MouseButtons.Left
            Case Else
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Deactivates the active row when the pointer enters the grid. The try absorbs the case with
    ''' no active row. Every pass of the loop repeats the same check.
    ''' </summary>
    Private Sub PVANZ_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PVANZ.MouseEnter
        For Each _row As UltraGridRow In PVANZ.Rows
            Try
                If PVANZ.ActiveRow.Activated Then PVANZ.ActiveRow.Activated = False
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The selected rows collection is the drag payload. PVANZ_DragDrop reads it back with the same
    ''' type.
    ''' </summary>
    Private Sub PVANZ_SelectionDrag(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PVANZ.SelectionDrag
        'Beginning the drag drop in a SelectionDrag handler.
        PVANZ.DoDragDrop(PVANZ.Selected.Rows, DragDropEffects.Move)
    End Sub

    'Handling the drag over.
    Private Sub PVANZ_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PVANZ.DragOver
        e.Effect = DragDropEffects.Move
        Dim g As UltraGrid = TryCast(sender, UltraGrid)
        ' The drag coordinates are screen based and must be converted to grid client coordinates.
        ' A band of 20 pixels at the top or bottom edge scrolls one line per DragOver event.
        Dim pt As Point = g.PointToClient(New Point(e.X, e.Y))
        'Auto-scrolling when the rows are dragged over the top or bottom edge of the grid.
        If pt.Y < 20 Then
            PVANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        ElseIf pt.Y > g.Height - 20 Then
            PVANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
        End If
    End Sub

    'Handling the drop.
    Private Sub PVANZ_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PVANZ.DragDrop
        Dim targetRowIndex As Integer
        ' Finds the UI element under the drop point, then the grid row that contains it.
        Dim targetElement As UIElement = PVANZ.DisplayLayout.UIElement.ElementFromPoint(PVANZ.PointToClient(New Point(e.X, e.Y)))
        Dim targetRow As UltraGridRow = TryCast(targetElement.GetContext(GetType(UltraGridRow), True), UltraGridRow)

        ' A drop outside any row, such as on a header or empty space, moves nothing.
        If targetRow IsNot Nothing Then
            targetRowIndex = targetRow.Index
            Dim selectedRows As Infragistics.Win.UltraWinGrid.SelectedRowsCollection = DirectCast(e.Data.GetData(GetType(Infragistics.Win.UltraWinGrid.SelectedRowsCollection)), Infragistics.Win.UltraWinGrid.SelectedRowsCollection)
            If selectedRows Is Nothing Then Exit Sub
            ' Each selected row is moved to the same target index one after another. The resulting
            ' order sets the slot order that L_SETZE_PF saves.
            For Each row As UltraGridRow In selectedRows
                'Moving the row from the selected rows collection to its new index.
                PVANZ.Rows.Move(row, targetRowIndex)
            Next
        End If
    End Sub


End Class
