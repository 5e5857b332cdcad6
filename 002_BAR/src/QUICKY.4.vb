' Manages the program favorites grid PFANZ and the reorderable grid PVANZ on the QUICKY form.
' L_HOLE_PF reads the current user's KAUSERZ row, whose DATEN text holds keyed items
' PROG_N01–PROG_N10 (names) and PROG_B01–PROG_B10 (captions). If the user has no row, it inserts
' one with all twenty items empty. It then builds ten rows in ProFav and binds them to PFANZ.
' PFANZ_InitializeLayout shows only the PRB column, as a button, and Enter or a button click runs
' L_AUFRUF. Drag and drop either reorders rows within a grid or, when DRAG_NAM holds a value,
' writes DRAG_NAM and DRAG_BEZ into the target favorite; row heights are kept in the shared fields
' PFANZ_ZH and PVANZ_ZH.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinEditors
Imports System.ComponentModel
Imports GL

Partial Public Class QUICKY
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_HOLE_PF()
        '**************************************************************************
        'holt die Programmfavoriten des Benutzers
        '**************************************************************************

        PFANZ.DataSource = Nothing

        Dim cmd_KAUSERZ As New OdbcCommand
        Dim tmp_DATEN As String         'KAUSRZ.DATEN lese aus
        Dim tmp_DS As Object

        With cmd_KAUSERZ
            .Parameters.Clear()
        End With

        ' Properties für die DatenDatenAdapter 
        Try
            With cmd_KAUSERZ

                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                ' The only parameter is the current user, so at most that user's rows are loaded
                ' into dtKAUSERZ, which is cleared just before the fill.
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAUSERZ.SelectCommand = cmd_KAUSERZ
            dtKAUSERZ.Clear()

            daKAUSERZ.Fill(dtKAUSERZ)

        Catch ex As Exception
            ' Any failure while querying goes to Fehlermeldung with the stack trace, and the
            ' method stops; no default row is created in that case.
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex)

            Exit Sub
        Finally
            ' The command is disposed on both the success path and the failure path.
            If Not cmd_KAUSERZ Is Nothing Then
                cmd_KAUSERZ.Dispose()
                cmd_KAUSERZ = Nothing
            End If
        End Try

        tmp_DATEN = ""
        ' With no stored row, one is created whose DATEN holds all twenty keys with empty values,
        ' so every slot later shows the "Programm" placeholder. The Update writes it back, so the
        ' next call reads it in the Else branch.
        If dtKAUSERZ.Rows.Count = 0 Then
            ' ein Benutzer soll hinzugefügt werden
            tmp_DS = dtKAUSERZ.NewRow
            PutItemID(tmp_DATEN, "PROG_N01", "")
            PutItemID(tmp_DATEN, "PROG_N02", "")
            PutItemID(tmp_DATEN, "PROG_N03", "")
            PutItemID(tmp_DATEN, "PROG_N04", "")
            PutItemID(tmp_DATEN, "PROG_N05", "")
            PutItemID(tmp_DATEN, "PROG_N06", "")
            PutItemID(tmp_DATEN, "PROG_N07", "")
            PutItemID(tmp_DATEN, "PROG_N08", "")
            PutItemID(tmp_DATEN, "PROG_N09", "")
            PutItemID(tmp_DATEN, "PROG_N10", "")
            PutItemID(tmp_DATEN, "PROG_B01", "")
            PutItemID(tmp_DATEN, "PROG_B02", "")
            PutItemID(tmp_DATEN, "PROG_B03", "")
            PutItemID(tmp_DATEN, "PROG_B04", "")
            PutItemID(tmp_DATEN, "PROG_B05", "")
            PutItemID(tmp_DATEN, "PROG_B06", "")
            PutItemID(tmp_DATEN, "PROG_B07", "")
            PutItemID(tmp_DATEN, "PROG_B08", "")
            PutItemID(tmp_DATEN, "PROG_B09", "")
            PutItemID(tmp_DATEN, "PROG_B10", "")
            tmp_DS("DATEN") = tmp_DATEN
            tmp_DS("BENUTZER") = AppVar.BENUTZER
            dtKAUSERZ.Rows.Add(tmp_DS)
            daKAUSERZ.Update(dtKAUSERZ)
        Else
            ' If several rows match the user, only the first row's DATEN is used.
            tmp_DATEN = dtKAUSERZ.Rows.Item(0).Item("DATEN")
        End If

        ' ProFav gets two string columns, PRN for the program name and PRB for the caption;
        ' PFANZ_InitializeLayout looks these up by key.
        ProFav.TableName = "PROFAV"

        ProFav.Columns.Add("PRN", GetType(String))
        ProFav.Columns.Add("PRB", GetType(String))


        ' Exactly ten rows are always added, and row n reads the items with suffix n+1. For
        ' example, if DATEN has PROG_N03 = "ABC" and PROG_B03 = "Kunden", row 2 becomes ("ABC",
        ' "Kunden"). If PROG_N03 is blank, PROG_B03 is ignored and the row is ("", "Programm").
        For n = 0 To 9
            If n = 0 Then
                If iBSStr(GetItemID(tmp_DATEN, "PROG_N01")).Trim = "" Then
                    ProFav.Rows.Add("", "Programm")
                Else
                    ProFav.Rows.Add(iBSStr(GetItemID(tmp_DATEN, "PROG_N01")).Trim, iBSStr(GetItemID(tmp_DATEN, "PROG_B01")).Trim)
                End If
            ElseIf n = 1 Then
                If iBSStr(GetItemID(tmp_DATEN, "PROG_N02")).Trim = "" Then
                    ProFav.Rows.Add("", "Programm")
                Else
                    ProFav.Rows.Add(iBSStr(GetItemID(tmp_DATEN, "PROG_N02")).Trim, iBSStr(GetItemID(tmp_DATEN, "PROG_B02")).Trim)
                End If
            ElseIf n = 2 Then
                If iBSStr(GetItemID(tmp_DATEN, "PROG_N03")).Trim = "" Then
                    ProFav.Rows.Add("", "Programm")
                Else
                    ProFav.Rows.Add(iBSStr(GetItemID(tmp_DATEN, "PROG_N03")).Trim, iBSStr(GetItemID(tmp_DATEN, "PROG_B03")).Trim)
                End If
            ElseIf n = 3 Then
                If iBSStr(GetItemID(tmp_DATEN, "PROG_N04")).Trim = "" Then
                    ProFav.Rows.Add("", "Programm")
                Else
                    ProFav.Rows.Add(iBSStr(GetItemID(tmp_DATEN, "PROG_N04")).Trim, iBSStr(GetItemID(tmp_DATEN, "PROG_B04")).Trim)
                End If
            ElseIf n = 4 Then
                If iBSStr(GetItemID(tmp_DATEN, "PROG_N05")).Trim = "" Then
                    ProFav.Rows.Add("", "Programm")
                Else
                    ProFav.Rows.Add(iBSStr(GetItemID(tmp_DATEN, "PROG_N05")).Trim, iBSStr(GetItemID(tmp_DATEN, "PROG_B05")).Trim)
                End If
            ElseIf n = 5 Then
                If iBSStr(GetItemID(tmp_DATEN, "PROG_N06")).Trim = "" Then
                    ProFav.Rows.Add("", "Programm")
                Else
                    ProFav.Rows.Add(iBSStr(GetItemID(tmp_DATEN, "PROG_N06")).Trim, iBSStr(GetItemID(tmp_DATEN, "PROG_B06")).Trim)
                End If
            ElseIf n = 6 Then
                If iBSStr(GetItemID(tmp_DATEN, "PROG_N07")).Trim = "" Then
                    ProFav.Rows.Add("", "Programm")
                Else
                    ProFav.Rows.Add(iBSStr(GetItemID(tmp_DATEN, "PROG_N07")).Trim, iBSStr(GetItemID(tmp_DATEN, "PROG_B07")).Trim)
                End If
            ElseIf n = 7 Then
                If iBSStr(GetItemID(tmp_DATEN, "PROG_N08")).Trim = "" Then
                    ProFav.Rows.Add("", "Programm")
                Else
                    ProFav.Rows.Add(iBSStr(GetItemID(tmp_DATEN, "PROG_N08")).Trim, iBSStr(GetItemID(tmp_DATEN, "PROG_B08")).Trim)
                End If
            ElseIf n = 8 Then
                If iBSStr(GetItemID(tmp_DATEN, "PROG_N09")).Trim = "" Then
                    ProFav.Rows.Add("", "Programm")
                Else
                    ProFav.Rows.Add(iBSStr(GetItemID(tmp_DATEN, "PROG_N09")).Trim, iBSStr(GetItemID(tmp_DATEN, "PROG_B09")).Trim)
                End If
            ElseIf n = 9 Then
                If iBSStr(GetItemID(tmp_DATEN, "PROG_N10")).Trim = "" Then
                    ProFav.Rows.Add("", "Programm")
                Else
                    ProFav.Rows.Add(iBSStr(GetItemID(tmp_DATEN, "PROG_N10")).Trim, iBSStr(GetItemID(tmp_DATEN, "PROG_B10")).Trim)
                End If
            End If
        Next

        ' Binding happens only after all ten rows exist, so the layout event sees both PRN and
        ' PRB.
        PFANZ.DataSource = ProFav

    End Sub

    'Programmfavoriten
    Private Sub PFANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PFANZ.KeyDown
        '**************************************************************************
        '* Key-Routine, behandelt KEY_IN-events 
        '**************************************************************************
        Select Case e.KeyValue
            Case Keys.Down
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            ' Only Enter has an action here; the other listed keys run no code and keep the grid's
            ' own handling.
            Case Keys.Enter

                L_AUFRUF()
            Case Keys.Tab


            Case Keys.End

            Case Keys.Up


        End Select
    End Sub

    '************Programmfavoriten
    Private Sub PFANZ_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PFANZ.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right            'rechter Maus-click
                ' A right click moves activation to the next cell, runs L_SETZE_PF and sets
                ' DollarStatus to 99. The drop handler sets the same value before it calls
                ' L_SETZE_PF.
                PFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, False, False)
                L_SETZE_PF()
                DollarStatus = 99
            Case Windows.Forms.MouseButtons.Left

        End Select
    End Sub
    '************Programmfavoriten
    Private Sub PFANZ_AfterRowResize(sender As Object, e As RowEventArgs) Handles PFANZ.AfterRowResize
        ' While StartMerker is set, resizes are ignored and PFANZ_ZH keeps its stored value.
        If StartMerker Then Exit Sub
        Try
            ' The height comes from the active row. With no active row, ActiveRow is Nothing and
            ' this access throws, which sends control to the Catch below. The stored height
            ' becomes the default row height the next time PFANZ_InitializeLayout runs.
            PFANZ_ZH = iBSInt(PFANZ.ActiveRow.Height)
            tst_PFHOE.Text = PFANZ_ZH
            iBS_SetStatusText(PFANZ_ZH)
        Catch ex As Exception
            ' ASKText is rebuilt from empty as keyed items: T0 carries the message, T1–T5 and
            ' B1–B5 are empty, and B0 "OK" is the only button caption. DollarStatus is reset to 0
            ' before ASK() is called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Erst eine Zeile markieren, dann die Spaltenhöhe anpassen!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()

        End Try


    End Sub

    ''' <summary>
    ''' PRB is styled as a button column, so clicking a favorite's caption runs L_AUFRUF, the same
    ''' action as the Enter key.
    ''' </summary>
    Private Sub PFANZ_ClickCellButton(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles PFANZ.ClickCellButton
        L_AUFRUF()
    End Sub

    Private Sub PFANZ_MouseHover(sender As Object, e As EventArgs) Handles PFANZ.MouseHover

    End Sub

    '**Drag & Drop
    Private Sub PFANZ_SelectionDrag(sender As Object, e As CancelEventArgs) Handles PFANZ.SelectionDrag
        '***Drag & Drop
        PFANZ.DoDragDrop(PFANZ.Selected.Rows, DragDropEffects.Move)

    End Sub

    ''' <summary>
    ''' The drag is always accepted as a move. When the pointer comes within 20 pixels of the top or
    ''' bottom edge, the grid scrolls one line.
    ''' </summary>
    Private Sub PFANZ_DragOver(sender As Object, e As DragEventArgs) Handles PFANZ.DragOver
        '***Drag & Drop
        e.Effect = DragDropEffects.Move
        Dim myGrid As UltraGrid = TryCast(sender, UltraGrid)

        ' e.X and e.Y are screen coordinates, so they are converted to grid client coordinates
        ' before the edge test. For example, with a grid height of 200, a client Y of 185 is
        ' greater than 180 and scrolls down.
        Dim pt As Point = myGrid.PointToClient(New Point(e.X, e.Y))

        If (pt.Y < 20) Then
            PFANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        ElseIf (pt.Y > myGrid.Height - 20) Then
            PFANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
        End If

    End Sub

    '**Drag & Drop
    Private Sub PFANZ_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PFANZ.DragDrop
        '*** gezogenes Element wird eingefügt
        Dim elementUnderDrop As Infragistics.Win.UIElement = Me.PFANZ.DisplayLayout.UIElement.ElementFromPoint(Me.PFANZ.PointToClient(New Point(e.X, e.Y)))
        ' GetContext gives Nothing when the drop point is not over a row, for example over empty
        ' grid space.
        Dim currentRow As UltraGridRow = TryCast(elementUnderDrop.GetContext(GetType(UltraGridRow), True), UltraGridRow)
        ' DropZielIndex stays 0 when no row is under the drop point, so the write loop below then
        ' targets the first favorite.
        Dim DropZielIndex As Integer
        Dim DraggedRows As SelectedRowsCollection
        If Not currentRow Is Nothing Then
            DropZielIndex = currentRow.Index
        End If


        If Not currentRow Is Nothing Then
            ' An empty DRAG_NAM is handled as moving rows within PFANZ, whether the target slot
            ' is empty or not, and nothing else is written. The Exit Sub skips the reset at the
            ' end, so DRAG_BEZ keeps its value.
            If DRAG_NAM = "" Then
                DropZielIndex = currentRow.Index
                ' The data is the SelectedRowsCollection that PFANZ_SelectionDrag passed to
                ' DoDragDrop.
                DraggedRows = e.Data.GetData(GetType(SelectedRowsCollection))
                Dim WandertRow As UltraGridRow
                Dim iEnum As RowEnumerator = DraggedRows.GetEnumerator
                Do While iEnum.MoveNext
                    WandertRow = iEnum.Current
                    ' Each dragged row is moved to the same index. PFANZ allows only one selected
                    ' row, so this moves a single row.
                    PFANZ.Rows.Move(WandertRow, DropZielIndex)
                Loop
                Exit Sub
            End If

        End If

        ' Only the row at DropZielIndex is written. In every other case that row takes DRAG_NAM
        ' and DRAG_BEZ as they are.
        For ZZ = 0 To PFANZ.Rows.Count - 1
            ' The loop checks every row, but only one index can match.
            If ZZ = DropZielIndex Then

                DollarStatus = 99
                PFANZ.Rows.Item(ZZ).Cells("PRN").Value = DRAG_NAM
                ' The name "KABDT111" is stored in PRN as "720"; PRB still takes DRAG_BEZ
                ' unchanged.
                If DRAG_NAM = "KABDT111" Then
                    PFANZ.Rows.Item(ZZ).Cells("PRN").Value = "720"
                End If

                PFANZ.Rows.Item(ZZ).Cells("PRB").Value = DRAG_BEZ

                ' DRAG_NAM is cleared before L_SETZE_PF and L_SETZE_VG run, so both see it empty.
                DRAG_NAM = ""
                L_SETZE_PF()
                L_SETZE_VG()
            End If
        Next
        ' Both values are cleared after every drop that reaches this point. A later drop onto a
        ' row is then a plain move unless DRAG_NAM is set again.
        DRAG_NAM = ""
        DRAG_BEZ = ""
    End Sub

    ''' <summary>
    ''' PVANZ uses the same drag pattern as PFANZ: the selected rows are the drag data, and DragOver
    ''' scrolls within 20 pixels of the top or bottom edge.
    ''' </summary>
    Private Sub PVANZ_SelectionDrag(sender As Object, e As CancelEventArgs) Handles PVANZ.SelectionDrag
        '***Drag & Drop
        PVANZ.DoDragDrop(PVANZ.Selected.Rows, DragDropEffects.Move)

    End Sub

    Private Sub PVANZ_DragOver(sender As Object, e As DragEventArgs) Handles PVANZ.DragOver
        '***Drag & Drop
        e.Effect = DragDropEffects.Move
        Dim myGrid As UltraGrid = TryCast(sender, UltraGrid)

        Dim pt As Point = myGrid.PointToClient(New Point(e.X, e.Y))

        If (pt.Y < 20) Then
            PVANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        ElseIf (pt.Y > myGrid.Height - 20) Then
            PVANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
        End If

    End Sub

    '**Drag & Drop
    Private Sub PVANZ_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PVANZ.DragDrop
        '*** gezogenes Element wird eingefügt
        Dim elementUnderDrop As Infragistics.Win.UIElement = Me.PVANZ.DisplayLayout.UIElement.ElementFromPoint(Me.PVANZ.PointToClient(New Point(e.X, e.Y)))
        Dim currentRow As UltraGridRow = TryCast(elementUnderDrop.GetContext(GetType(UltraGridRow), True), UltraGridRow)
        Dim DropZielIndex As Integer

        ' A drop over no row does nothing here, and PVANZ never reads DRAG_NAM; its rows can only
        ' be reordered.
        If Not currentRow Is Nothing Then
            DropZielIndex = currentRow.Index
            Dim DraggedRows As SelectedRowsCollection = e.Data.GetData(GetType(SelectedRowsCollection))

            Dim WandertRow As UltraGridRow
            Dim iEnum As RowEnumerator = DraggedRows.GetEnumerator
            Do While iEnum.MoveNext
                WandertRow = iEnum.Current
                PVANZ.Rows.Move(WandertRow, DropZielIndex)

            Loop

        End If

    End Sub

    Private Sub PVANZ_AfterRowResize(sender As Object, e As RowEventArgs) Handles PVANZ.AfterRowResize
        If StartMerker Then Exit Sub

        ' The height is taken from the first row rather than the active row, so PVANZ_ZH is
        ' updated even when no row is active. It still needs at least one row to exist.
        PVANZ_ZH = iBSInt(PVANZ.Rows.Item(0).Height)

    End Sub

#Region "Grid Einstellungen"
    Private Sub PFANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PFANZ.InitializeLayout
        Try

            ' All settings apply to band 0. With one level and one group whose header is hidden,
            ' every column sits on a single line.
            Dim band As UltraGridBand = e.Layout.Bands(0)

            band.LevelCount = 1
            band.GroupHeadersVisible = False

            band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True ' Don't allow Group By, which is true by default;

            ' ResizeAllColumns stretches the visible columns to the grid width, so PRB's width of
            ' 60 is only its starting proportion.
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns ' Resize the column to fit the 
            ' new width to the grid
            e.Layout.EmptyRowSettings.ShowEmptyRows = True


            e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText

            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti

            ' The button style is what makes a click on PRB raise PFANZ_ClickCellButton.
            band.Columns("PRB").Style = ColumnStyle.Button
            band.Columns("PRB").Group = band.Groups("T1")
            band.Columns("PRB").Level = 0


            band.Columns("PRB").CellAppearance.TextVAlign = VAlign.Middle

            ' Row selectors show the row index with the play image, beside the green PRB cells.
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.RowSelectorStyle = HeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.LightGreen
            e.Layout.Override.RowSelectorAppearance.Image = My.Resources.play_16

            ' Only one row can be selected, which limits PFANZ_SelectionDrag to dragging a single
            ' favorite.
            e.Layout.Override.MaxSelectedRows = 1

            e.Layout.Override.ShowInkButton = ShowInkButton.OnActiveCell
            e.Layout.Override.BorderStyleRow = UIElementBorderStyle.Rounded1Outset

            ' PFANZ_ZH, which PFANZ_AfterRowResize updates, becomes the default height of every
            ' row.
            PFANZ.DisplayLayout.Override.DefaultRowHeight = PFANZ_ZH
            PFANZ.DisplayLayout.Bands(0).ColHeadersVisible = False


            ' AllowDrop must be on for PFANZ_DragOver and PFANZ_DragDrop to be raised.
            PFANZ.AllowDrop = True
            '*** MAC-Style-design zuweisen

            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.CellMultiLine = DefaultableBoolean.True

            PFANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            PFANZ.DisplayLayout.SelectionOverlayColor = Color.FromKnownColor(KnownColor.Highlight)

            PFANZ.DisplayLayout.Bands(0).Columns("PRB").Style = ColumnStyle.Button
            PFANZ.DisplayLayout.Bands(0).Columns("PRB").CellAppearance.BackColor = Color.LightGreen
            PFANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.Black
            PFANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightGreen

            Dim BW As Integer

            ' Every column is first made non-editable and put in group T1. Only PRB is then made
            ' editable and visible; PRN and any other column are hidden and left out of the column
            ' chooser, so their values stay in the row data without being shown.
            Dim MEColumns As ColumnEnumerator = band.Columns.GetEnumerator()

            While MEColumns.MoveNext

                Dim col As UltraGridColumn = MEColumns.Current
                col.CellActivation = Activation.NoEdit
                col.Group = band.Groups("T1")
                Select Case (col.Key.ToLower)
                    Case "prb"
                        col.Header.Caption = "P r o g r a m m f a v o r i t e n"
                        col.Header.ToolTipText = "Programmfavoriten"
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.TextVAlign = VAlign.Middle
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        col.Width = 60
                        col.CellActivation = Activation.AllowEdit
                        col.CellAppearance.TextHAlign = HAlign.Center
                        col.CellAppearance.TextVAlign = VAlign.Middle
                        col.CellAppearance.ForeColor = SAANZ_FARBE_V
                        col.CellAppearance.BackColor = SAANZ_FARBE_H
                        col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                        col.TabStop = True


                    Case Else
                        col.Hidden = True
                        col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                End Select
            End While


            ' PRB is placed at visible position 0, first in the group.
            BW = 0
            e.Layout.Bands(0).Columns("PRB").Header.VisiblePosition = BW
            BW = BW + 1

        Catch ex As Exception
            ' On any layout error, Fehlermeldung gets the stack trace and the method returns, so
            ' Show and iBSTranslateGrid are skipped.
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex)

            Exit Sub
        End Try

        PFANZ.Show()

        iBSTranslateGrid(PFANZ)

    End Sub
#End Region


End Class
