' Handles the project-favourites grids PVANZ and PVANZ_alt of the KABPR111 form, where each row's
' PRO cell holds a firm/project number on its first line and a description after a line break.
' Activating a cell asks the user through ASK, and the answer in BAR_Global.DollarStatus decides
' whether the row is cleared, overwritten with the project currently shown, left alone, or opened.
' Opening switches firm first when the row's firm differs from AppVar.FIRMA, then passes the
' project number to L_ANZ_PRO and re-highlights the matching favourite. Rows can be reordered by
' drag and drop, and the row height set by resizing is kept in PVANZ_ZH for the grid layout.
Option Explicit On

Imports CYLARIA.ENTW

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.UltraCombo

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.Odbc

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm
    '******************************************************************************************
    '*** Parameter
    '******************************************************************************************

    '******************************************************************************************
    '*** weitere Global-Variablen
    '******************************************************************************************
    Dim PVANZ_BC As System.Drawing.Color

    '******************************************************************************************
    '*** Private Subroutines
    '******************************************************************************************
    '****************************************************************************************
    '*** PVANZ - GRID
    '****************************************************************************************
    Private Sub PVANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles PVANZ.AfterCellActivate
        ' Runs whenever a favourite cell is activated. The first line of the cell is read as
        ' firm/project, so "12/4711" gives proArray(0) = "12" as the firm and proArray(1) = "4711"
        ' as the project number.
        SOUND(BAR_Global.TonProgrammFavorit, 0)
        Dim pArray() As String
        Dim proArray() As String

        Dim FIRMA As Int32 = AppVar.FIRMA
        Dim H_NUMMER As String = Me.H_NUMMER.Value

        '***
        '*** PROJEKTFAVORITEN > ActiveCell
        '***
        Try
            ' A cell whose Value is Nothing makes this late-bound call fail, so the handler leaves
            ' without showing any dialog.
            pArray = PVANZ.ActiveRow.Cells("PRO").Value.split(vbCrLf)
            proArray = (pArray(0).Split("/"))
        Catch ex As Exception
            Exit Sub
        End Try
        '***
        '*** Projekt in der Projektfavoriten-Box anklicken > ins Projektfeld übernehmen (Vollversion)
        '***
        Try
            ' A cell text without a line break splits into a single element, so pArray(1) throws
            ' and the outer Catch fills the row with the currently shown project. Clicking an
            ' empty-string favourite slot therefore stores the current project in it without
            ' asking.
            If pArray(1) <> "" Then
                BAR_Global.ASKText = ""
                ' The dialog is built as keyed items in BAR_Global.ASKText: T0 to T5 as text
                ' lines, and B0 to B5 plus BI as buttons. T2 shows the project number followed by
                ' the element after the first line.
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Soll das Projekt:")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", proArray(1) & " " & pArray(1))
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "zum aktuellen Projekt gemacht werden?")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Nein, Projekt aus der Auswahl entfernen")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "Das momentan angezeigte Projekt" & vbCrLf & "'" & Me.H_NUMMER.Value & "' hier ablegen")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "Abbruch")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
                ' DollarStatus is reset before ASK so an earlier dialog's value cannot be read as
                ' this answer. Afterwards 1 continues to open the project, 2 clears the cell, 3
                ' stores the current project, and any other value ends the handler.
                BAR_Global.DollarStatus = 0
                ASK()
                If BAR_Global.DollarStatus <> 1 Then
                    If BAR_Global.DollarStatus = 2 Then '*** nur wieder aus der Projektfavoriten-Box löschen! 
                        '*** PV löschen
                        PVANZ.ActiveRow.Cells("PRO").Value = Nothing
                        ' Only the cell value is cleared; the row itself stays in the grid as an
                        ' empty favourite slot.
                        Exit Sub
                    End If
                    If BAR_Global.DollarStatus = 3 Then
                        Try
                            ' Writes the same firm/number, line break, description format that the
                            ' parsing above expects, built from PR_FIRMA, the shown project number
                            ' and KUBEZ1. A failure here is ignored, and the handler still ends.
                            PVANZ.ActiveRow.Cells("PRO").Value = PR_FIRMA & "/" & Me.H_NUMMER.Value & vbCrLf & Me.KUBEZ1.Value
                        Catch ex As Exception
                        End Try
                        Exit Sub
                    End If
                    '*** Abbruch - keine WEITERE Aktion
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' Reached by any exception in the dialog block, for example a missing pArray(1). The
            ' row is then overwritten with the current project, and nothing is opened.
            PVANZ.ActiveRow.Cells("PRO").Value = PR_FIRMA & "/" & Me.H_NUMMER.Value & vbCrLf & Me.KUBEZ1.Value
            Exit Sub
        End Try


        '***
        '*** FIRMA-WECHSEL (Vollversion)
        '***
        If GL.GLModule.iBSInt(proArray(0)) <> AppVar.FIRMA Then
            AppVar.FIRMA = GL.GLModule.iBSInt(proArray(0))
            Dim cmdGLFIRMA = New OdbcCommand
            Try
                cmdGLFIRMA.Parameters.Clear()
                cmdGLFIRMA.Connection = cnnPGMDBIBS
                cmdGLFIRMA.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
                ' The firm number is bound as an ODBC positional parameter matching the single ?
                ' placeholder.
                cmdGLFIRMA.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                cmdGLFIRMA.CommandType = CommandType.Text
                daGLFIRMA.SelectCommand = cmdGLFIRMA
                ' A fresh DataTable is assigned on every switch, so rows from a previous firm
                ' lookup are not mixed in.
                dtGLFIRMA = New DataTable
                dtGLFIRMA.Clear()
                daGLFIRMA.Fill(dtGLFIRMA)
                ' If there is no GLFIRMA row, AppVar.BEZ_FIRMA keeps its previous value while
                ' AppVar.FIRMA already holds the new number.
                If dtGLFIRMA.Rows.Count > 0 Then
                    AppVar.BEZ_FIRMA = GL.GLModule.iBSStr(dtGLFIRMA.Rows(0).Item("BEZ1")).Trim
                End If
            Catch ex As Exception
                Dim objFM As GL.Fehlermeldung
                objFM = New GL.Fehlermeldung(New StackTrace, ex, False, "")
                ' On a query error the error is reported through GL.Fehlermeldung. The handler
                ' then ends after AppVar.FIRMA was changed but before L_FIRMENWECHSEL and
                ' L_ANZ_PRO run; the command is still disposed in Finally.
                Exit Sub
            Finally
                If cmdGLFIRMA IsNot Nothing Then cmdGLFIRMA.Dispose()
            End Try
            ' Called only after the lookup finished without error, so it sees the new AppVar.FIRMA
            ' and, if a GLFIRMA row existed, the new BEZ_FIRMA.
            L_FIRMENWECHSEL()
        End If
        '***
        '*** ANZ_PRO setzen 
        L_ANZ_PRO(GL.GLModule.iBSStr(proArray(1)).Trim)
       

        '***
        '*** ProjektFavoriten markieren | DeAktivieren 
        '***
        L_PR_AKT("N")

        ' Every row is deactivated and deselected first, so after the search below at most one
        ' favourite is active and selected. Failures on single rows, such as no active row, are
        ' ignored.
        Try
            PVANZ.ActiveRow.Activated = False
        Catch ex As Exception
        End Try
        For i As Integer = 0 To PVANZ.Rows.Count - 1
            '*** Projektfavoriten markieren || DeAktivieren 
            Try
                PVANZ.Rows(i).Activated = False
                PVANZ.Rows(i).Selected = False
            Catch ex As Exception
            End Try
        Next

        For i As Integer = 0 To PVANZ.Rows.Count - 1
            Try
                ' The project part of the cell's first line must equal the project number; the
                ' first such row is highlighted and the loop stops there.
                If GL.GLModule.iBSStr(PVANZ.Rows(i).Cells("PRO").Value).Split(vbCrLf)(0).Split("/")(1).Trim = BAR_Global.PROJEKT_NR Then
                    PVANZ.Rows(i).Activated = True
                    PVANZ.Rows(i).Selected = True
                    Exit For
                End If
            Catch ex As Exception
            End Try
        Next

    End Sub
    Private Sub PVANZ_AfterRowResize(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles PVANZ.AfterRowResize
        ' Ignored while StartMerker is set. Otherwise the first row's height becomes PVANZ_ZH,
        ' which PVANZ_InitializeLayout uses as DefaultRowHeight, so the user's resize carries into
        ' the next layout.
        If StartMerker Then Exit Sub

        PVANZ_ZH = GL.GLModule.iBSInt(PVANZ.Rows(0).Height)

    End Sub
    Private Sub PVANZ_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PVANZ.MouseMove

    End Sub
    Private Sub PVANZ_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PVANZ.MouseDown
        ' A right click ends any cell edit. Left and middle clicks are matched but get no handling
        ' here.
        Select Case e.Button
            Case MouseButtons.Left,
                 MouseButtons.Middle
            Case MouseButtons.Right


                PVANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)

        End Select

    End Sub
    Private Sub PVANZ_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PVANZ.MouseEnter
        ' The loop body only looks at ActiveRow, so entering the grid deactivates the active row.
        ' When no row is active, the access throws and the error is ignored.
        For Each t_row As UltraGridRow In PVANZ.Rows
            Try
                If PVANZ.ActiveRow.Activated Then
                    PVANZ.ActiveRow.Activated = False
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub
    Private Sub PVANZ_SelectionDrag(sender As Object, e As ComponentModel.CancelEventArgs) Handles PVANZ.SelectionDrag
        ' The selected-rows collection itself is the drag payload; PVANZ_DragOver allows Move, and
        ' PVANZ_DragDrop reads the payload back as SelectedRowsCollection.
        Me.PVANZ.DoDragDrop(Me.PVANZ.Selected.Rows, DragDropEffects.Move)
    End Sub
    Private Sub PVANZ_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PVANZ.DragOver
        e.Effect = DragDropEffects.Move

        Dim GRIDERGEB As UltraGrid = TryCast(sender, UltraGrid)
        ' DragEventArgs X and Y are screen coordinates, so they are converted to grid client
        ' coordinates before being compared with the grid height.
        Dim PPoint As Point = GRIDERGEB.PointToClient(New Point(e.X, e.Y))

        ' Auto-scrolls while dragging near an edge. With a grid 300 pixels high, a pointer at
        ' client Y 290 is above 280 and scrolls one line down, and a pointer at Y 10 scrolls one
        ' line up.
        If PPoint.Y < 20 Then
            Me.PVANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        Else
            If PPoint.Y > GRIDERGEB.Height - 20 Then
                Me.PVANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
            End If
        End If
    End Sub
    Private Sub PVANZ_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PVANZ.DragDrop
        Dim Ziel As Integer
        Dim UIE As Infragistics.Win.UIElement
        Dim PPoint As Point = Me.PVANZ.PointToClient(New Point(e.X, e.Y))
        UIE = PVANZ.DisplayLayout.UIElement.ElementFromPoint(PPoint)

        ' Finds the row under the drop point. A point with no row context gives Nothing, and
        ' nothing is moved.
        Dim MoveTarget As UltraGridRow = TryCast(UIE.GetContext(GetType(UltraGridRow), True), UltraGridRow)
        If MoveTarget IsNot Nothing Then
            Ziel = MoveTarget.Index
            Dim BALLON As SelectedRowsCollection
            BALLON = e.Data.GetData(GetType(SelectedRowsCollection))

            Dim TEST1 As RowEnumerator = BALLON.GetEnumerator

            Dim XXX As UltraGridRow

            ' Each dragged row is moved to the target row's index, in the order the selection
            ' enumerates them.
            While TEST1.MoveNext
                XXX = TEST1.Current
                PVANZ.Rows.Move(XXX, Ziel)
            End While
        End If
    End Sub
    Private Sub PVANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles PVANZ.InitializeLayout
        Try
            '***
            '*** Lavout 
            '***
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0) 'PVANZ
            ' All columns share the single group T1 on one level with group headers hidden, so the
            ' PRO column fills the band.
            band.LevelCount = 1
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            '***
            '*** keine Group-Leiste anzeigen 
            '***
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            ' Empty rows are drawn so the grid area stays filled even when there are few
            ' favourites.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = CellClickAction.CellSelect
            e.Layout.Override.HeaderClickAction = HeaderClickAction.ExternalSortMulti
            '***
            '*** PROJEKTFAVORITEN
            '***
            band.Columns("PRO").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.WrapText
            band.Columns("PRO").Group = band.Groups("T1")
            band.Columns("PRO").Level = 0
            '***
            '*** Parent-Row (RowSelectors)
            '***
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            '*** Art der Darstellung der Zeilen-Nummern ----------------------------------
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.RowSelectorAppearance.Image = My.Resources.play_16
            ' Limits a selection, and so a drag, to at most ten favourites.
            e.Layout.Override.MaxSelectedRows = 10
            e.Layout.Override.ShowInkButton = ShowInkButton.Always
            e.Layout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            '***
            '*** DISPLAYLAYOUT
            '***
            Me.PVANZ.DisplayLayout.Override.DefaultRowHeight = PVANZ_ZH
            Me.PVANZ.DisplayLayout.Bands(0).ColHeadersVisible = False
            Me.PVANZ.AllowDrop = True

            e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
            e.Layout.Override.CellMultiLine = DefaultableBoolean.True

            Me.PVANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
            Me.PVANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            Me.PVANZ.DisplayLayout.Bands(0).Columns("PRO").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.WrapText

            Me.PVANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.Black
            Me.PVANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.Honeydew
            '***
            '*** Group definieren, Translate, Sortieren
            '***
            Dim objColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each objColumn In band.Columns
                ' Every column starts disabled and in group T1. The Select below sets only PRO to
                ' ActivateOnly, so a click activates its cell and raises AfterCellActivate without
                ' opening an editor.
                objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                objColumn.Group = band.Groups("T1")
                '***
                '*** PROJEKTFAVORITEN > sichtbare Spalten definieren
                '***
                Select Case objColumn.Key.ToLower
                    Case "pro"
                        objColumn.Header.Caption = "P r o j e k t f a v o r i t e n"
                        objColumn.Header.ToolTipText = "Projektfavoriten"
                        objColumn.Header.Appearance.TextHAlign = HAlign.Center
                        objColumn.Header.Appearance.TextVAlign = VAlign.Middle
                        objColumn.Header.Appearance.ForeColor = Color.Black
                        objColumn.Header.Appearance.BackColor = Color.Gainsboro
                        objColumn.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        objColumn.Width = 60
                        objColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        objColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        objColumn.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                        objColumn.CellAppearance.ForeColor = Color.Blue
                        objColumn.CellAppearance.BackColor = PVANZ_BC
                        objColumn.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        objColumn.AllowRowFiltering = DefaultableBoolean.False

                        objColumn.Level = 0
                        objColumn.TabStop = True

                    Case Else
                        ' Any column other than PRO is hidden and kept out of the column chooser.
                        objColumn.Hidden = True
                        objColumn.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next
            '***
            '*** SORT-Order
            '***
            Dim iSort As Integer = 0
            ' PRO is placed first among the visible columns; iSort is advanced, but no further
            ' column follows.
            e.Layout.Bands(0).Columns("PRO").Header.VisiblePosition = iSort : iSort = iSort + 1

        Catch ex As Exception
            Dim objFM As GL.Fehlermeldung
            ' On any layout error the error is reported and the handler ends, so
            ' GL.iBSTranslate.iBSTranslateGrid is not called for this layout.
            objFM = New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        GL.iBSTranslate.iBSTranslateGrid(Me.PVANZ)


    End Sub
    Private Sub PVANZ_alt_AfterCellActivate(sender As Object, e As EventArgs) Handles PVANZ_alt.AfterCellActivate
        ' Same flow as PVANZ_AfterCellActivate for the PVANZ_alt grid. The difference is that
        ' clearing a row or storing the current project is followed by L_SETZE_LP.
        SOUND(BAR_Global.TonProgrammFavorit, 0)
        Dim pArray() As String
        Dim proArray() As String

        Dim FIRMA As Int32 = AppVar.FIRMA
        Dim H_NUMMER As String = Me.H_NUMMER.Value

        '***
        '*** PROJEKTFAVORITEN > ActiveCell
        '***
        Try
            pArray = PVANZ_alt.ActiveRow.Cells("PRO").Value.split(vbCrLf)
            proArray = (pArray(0).Split("/"))
        Catch ex As Exception
            Exit Sub
        End Try
        '***
        '*** Projekt in der Projektfavoriten-Box anklicken > ins Projektfeld übernehmen (Vollversion)
        '***
        Try
            If pArray(1) <> "" Then
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Soll das Projekt:")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", proArray(1) & " " & pArray(1))
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "zum aktuellen Projekt gemacht werden?")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Nein, Projekt aus der Auswahl entfernen")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "Das momentan angezeigte Projekt" & vbCrLf & "'" & Me.H_NUMMER.Value & "' hier ablegen")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "Abbruch")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
                BAR_Global.DollarStatus = 0
                ASK()
                If BAR_Global.DollarStatus <> 1 Then
                    If BAR_Global.DollarStatus = 2 Then '*** nur wieder aus der Projektfavoriten-Box löschen! 
                        '*** PV löschen
                        PVANZ_alt.ActiveRow.Cells("PRO").Value = Nothing
                        L_SETZE_LP()
                        Exit Sub
                    End If
                    If BAR_Global.DollarStatus = 3 Then
                        Try
                            PVANZ_alt.ActiveRow.Cells("PRO").Value = PR_FIRMA & "/" & Me.H_NUMMER.Value & vbCrLf & Me.KUBEZ1.Value
                            L_SETZE_LP()
                        Catch ex As Exception
                        End Try
                        Exit Sub
                    End If
                    '*** Abbruch - keine WEITERE Aktion
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            PVANZ_alt.ActiveRow.Cells("PRO").Value = PR_FIRMA & "/" & Me.H_NUMMER.Value & vbCrLf & Me.KUBEZ1.Value
            Exit Sub
        End Try


        '***
        '*** FIRMA-WECHSEL (Vollversion)
        '***
        If GL.GLModule.iBSInt(proArray(0)) <> AppVar.FIRMA Then
            AppVar.FIRMA = GL.GLModule.iBSInt(proArray(0))
            Dim cmdGLFIRMA = New OdbcCommand
            Try
                cmdGLFIRMA.Parameters.Clear()
                cmdGLFIRMA.Connection = cnnPGMDBIBS
                cmdGLFIRMA.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
                cmdGLFIRMA.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                cmdGLFIRMA.CommandType = CommandType.Text
                daGLFIRMA.SelectCommand = cmdGLFIRMA
                dtGLFIRMA = New DataTable
                dtGLFIRMA.Clear()
                daGLFIRMA.Fill(dtGLFIRMA)
                If dtGLFIRMA.Rows.Count > 0 Then
                    AppVar.BEZ_FIRMA = GL.GLModule.iBSStr(dtGLFIRMA.Rows(0).Item("BEZ1")).Trim
                End If
            Catch ex As Exception
                Dim objFM As GL.Fehlermeldung
                objFM = New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
                If cmdGLFIRMA IsNot Nothing Then cmdGLFIRMA.Dispose()
            End Try
            L_FIRMENWECHSEL()
        End If
        '***
        '*** ANZ_PRO setzen 
        L_ANZ_PRO(GL.GLModule.iBSStr(proArray(1)).Trim)


        '***
        '*** ProjektFavoriten markieren | DeAktivieren 
        '***
        L_PR_AKT("N")

        Try
            PVANZ.ActiveRow.Activated = False
        Catch ex As Exception
        End Try
        For i As Integer = 0 To PVANZ.Rows.Count - 1
            '*** Projektfavoriten markieren || DeAktivieren 
            Try
                PVANZ_alt.Rows(i).Activated = False
                PVANZ_alt.Rows(i).Selected = False
            Catch ex As Exception
            End Try
        Next

        ' The first PVANZ_alt row whose first-line project part equals BAR_Global.PROJEKT_NR is
        ' activated and selected; that match ends the loop.
        For i As Integer = 0 To PVANZ_alt.Rows.Count - 1
            Try
                If GL.GLModule.iBSStr(PVANZ_alt.Rows(i).Cells("PRO").Value).Split(vbCrLf)(0).Split("/")(1).Trim = BAR_Global.PROJEKT_NR Then
                    PVANZ_alt.Rows(i).Activated = True
                    PVANZ_alt.Rows(i).Selected = True
                    Exit For
                End If
            Catch ex As Exception
            End Try
        Next

    End Sub
    Private Sub PVANZ_alt_AfterRowResize(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles PVANZ_alt.AfterRowResize
        ' Same as PVANZ_AfterRowResize but takes the height from the first PVANZ_alt row. Both
        ' grids write the same PVANZ_ZH, so the last resize in either grid sets the height.
        If StartMerker Then Exit Sub

        PVANZ_ZH = GL.GLModule.iBSInt(PVANZ_alt.Rows(0).Height)

    End Sub
    Private Sub PVANZ_alt_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PVANZ_alt.MouseMove

    End Sub
End Class
