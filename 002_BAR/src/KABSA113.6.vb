' Fills the SAANZ grid with a list of entries, each a code in column S1 and a caption in column
' ART. L_HOLE_SA builds the list from a fixed default set or from items read out of _liste, and
' SAANZ_InitializeLayout styles the grid so only the ART captions show. Activating a cell, or
' pressing Enter on a row, copies that row's S1 code into AE_FELD and calls L_AUFRUF. Selected
' rows can be dragged within the grid to reorder them. SAANZ_ZH is set by L_HOLE_SA and read by
' the layout handler as the row height, and StartMerker being True makes the activation and key
' handlers do nothing.
Imports System.ComponentModel
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABSA113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_HOLE_SA(ByVal _liste As String)

        ' Unbinds the grid first, so the old data set is released before a new one is bound below.
        SAANZ.DataSource = Nothing
        Dim dataSet1 As New DataSet
        Dim table1 As New DataTable

        'DefaultTableName bei DataSets ist "Table1"
        'DefaultTableName bei Tables ist ""
        table1.TableName = "art"

        ' S1 holds the code that the handlers below copy into AE_FELD; ART holds the caption,
        ' which is the only column left visible by SAANZ_InitializeLayout.
        table1.Columns.Add("S1", GetType(System.String))
        table1.Columns.Add("ART", GetType(System.String))

        dataSet1.Tables.Add(table1)

        ' The default list is used only when the SAANZ_01 item read from _liste gives an empty
        ' string; otherwise all eleven rows come from _liste.
        If iBSStr(UFModule.GetItemID(_liste, "SAANZ_01")) = "" Then
            Try
                table1.Rows.Add("01", "LV Mengen")
                table1.Rows.Add("02", "VA Mengen")
                table1.Rows.Add("03", "Mengeneinheiten")
                table1.Rows.Add("05", "Nachtragsnummer")
                table1.Rows.Add("10", "Festpreise/Ziel-EP")
                table1.Rows.Add("11", "EP Faktura")
                table1.Rows.Add("20", "EFB Positionen")
                table1.Rows.Add("21", "Bieterpositionen")
                table1.Rows.Add("25", "Zulagen/Nachläße")
                table1.Rows.Add("30", "Ausschluß Mengenermittlung")
                table1.Rows.Add("35", "Druck OZ")
                ' Row height is assigned before DataSource, so the layout handler, which the grid
                ' raises when it binds, already reads the new value.
                SAANZ_ZH = 36
                SAANZ.DataSource = dataSet1
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim F As New GL.Fehlermeldung(st, ex)
            Finally
            End Try
        Else

            For I = 0 To 10
                If I = 0 Then
                    table1.Rows.Add(iBSStr(UFModule.GetItemID(_liste, "SAANZ_01")), iBSStr(UFModule.GetItemID(_liste, "SAANZ_01T")))
                ElseIf I = 1 Then
                    table1.Rows.Add(iBSStr(UFModule.GetItemID(_liste, "SAANZ_02")), iBSStr(UFModule.GetItemID(_liste, "SAANZ_02T")))
                ElseIf I = 2 Then
                    table1.Rows.Add(iBSStr(UFModule.GetItemID(_liste, "SAANZ_03")), iBSStr(UFModule.GetItemID(_liste, "SAANZ_03T")))
                ElseIf I = 3 Then
                    table1.Rows.Add(iBSStr(UFModule.GetItemID(_liste, "SAANZ_04")), iBSStr(UFModule.GetItemID(_liste, "SAANZ_04T")))
                ElseIf I = 4 Then
                    table1.Rows.Add(iBSStr(UFModule.GetItemID(_liste, "SAANZ_05")), iBSStr(UFModule.GetItemID(_liste, "SAANZ_05T")))
                ElseIf I = 5 Then
                    table1.Rows.Add(iBSStr(UFModule.GetItemID(_liste, "SAANZ_06")), iBSStr(UFModule.GetItemID(_liste, "SAANZ_06T")))
                ElseIf I = 6 Then
                    table1.Rows.Add(iBSStr(UFModule.GetItemID(_liste, "SAANZ_07")), iBSStr(UFModule.GetItemID(_liste, "SAANZ_07T")))
                ElseIf I = 7 Then
                    Dim S As String = iBSStr(UFModule.GetItemID(_liste, "SAANZ_08"))
                    If S = "" Then
                        ' The fallback caption here is "Zulagen", which differs from the
                        ' "Zulagen/Nachläße" caption in the default list above.
                        table1.Rows.Add("25", "Zulagen")
                    Else
                        table1.Rows.Add(iBSStr(UFModule.GetItemID(_liste, "SAANZ_08")), iBSStr(UFModule.GetItemID(_liste, "SAANZ_08T")))
                    End If
                ElseIf I = 8 Then
                    Dim S As String = iBSStr(UFModule.GetItemID(_liste, "SAANZ_09"))
                    If S = "" Then
                        table1.Rows.Add("30", "Ausschluß Mengenermittlung")
                    Else
                        table1.Rows.Add(iBSStr(UFModule.GetItemID(_liste, "SAANZ_09")), iBSStr(UFModule.GetItemID(_liste, "SAANZ_09T")))
                    End If
                ElseIf I = 9 Then
                    Dim S As String = iBSStr(UFModule.GetItemID(_liste, "SAANZ_10"))
                    If S = "" Then
                        table1.Rows.Add("05", "Nachtragsnummer")
                    Else
                        table1.Rows.Add(iBSStr(UFModule.GetItemID(_liste, "SAANZ_10")), iBSStr(UFModule.GetItemID(_liste, "SAANZ_10T")))
                    End If
                ElseIf I = 10 Then
                    Dim S As String = iBSStr(UFModule.GetItemID(_liste, "SAANZ_11"))
                    If S = "" Then
                        table1.Rows.Add("35", "Druck OZ")
                    Else
                        table1.Rows.Add(iBSStr(UFModule.GetItemID(_liste, "SAANZ_11")), iBSStr(UFModule.GetItemID(_liste, "SAANZ_11T")))
                    End If
                End If
            Next

            ' Row height comes from the SAANZ_ZH item in _liste instead of the fixed 36 used by
            ' the default list. It is set before rebinding for the same reason as in the default
            ' branch.
            SAANZ_ZH = iBSInt(UFModule.GetItemID(_liste, "SAANZ_ZH"))
            SAANZ.DataSource = dataSet1
        End If

    End Sub

    Private Sub SAANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles SAANZ.AfterCellActivate

        ' StartMerker True suppresses the handler, so activations caused while the form is being
        ' set up do not trigger L_AUFRUF.
        If StartMerker = True Then Exit Sub
        ' The code is taken from the active row's hidden S1 column, whichever cell was activated.
        AE_FELD = SAANZ.ActiveRow.Cells("S1").Value
        L_AUFRUF()

    End Sub

    Private Sub SAANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SAANZ.KeyDown

        If StartMerker = True Then Exit Sub

        ' Navigation keys are mapped to grid actions and marked handled, so the grid's own key
        ' handling does not also run. Enter is not marked handled, and all other keys fall through
        ' unchanged.
        Select Case e.KeyValue
            Case 38 'UP
                SAANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case 40 'DOWN
                SAANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case 39 'RIGHT
                SAANZ.PerformAction(UltraGridAction.NextCellByTabAcrossRows, False, False)
                e.Handled = True
            Case 37 'LEFT
                SAANZ.PerformAction(UltraGridAction.PrevCellByTabAcrossRows, False, False)
                e.Handled = True

            Case 34 'Page Down
                SAANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case 33 'Page up
                SAANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            Case 36 'HOME
                SAANZ.PerformAction(UltraGridAction.FirstCellInRow, False, False)
                e.Handled = True
            Case 35 'END
                SAANZ.PerformAction(UltraGridAction.LastCellInRow, False, False)
                e.Handled = True
            ' Enter repeats the activation path, but only when there is an active row.
            Case 13  'RETURN Taste 
                If SAANZ.ActiveRow IsNot Nothing Then
                    AE_FELD = SAANZ.ActiveRow.Cells("S1").Value
                    L_AUFRUF()
                End If

            Case Else
        End Select

    End Sub

    Private Sub SAANZ_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles SAANZ.InitializeLayout

        Dim band As UltraGridBand

        Try
            band = e.Layout.Bands(0)
            With band
                ' All columns are placed in the single group T1 at level 0, so the band shows one
                ' row of cells with the group header hidden.
                .LevelCount = 1
                .GroupHeadersVisible = False 'Gruppen einzeln nicht mehr anzeigen
                .Groups.Add("T1")
            End With

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortSingle

            band.Columns("ART").Style = ColumnStyle.Edit
            band.Columns("ART").Group = band.Groups("T1")
            band.Columns("ART").Level = 0

            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton

            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            e.Layout.Override.RowSelectorAppearance.Image = My.Resources.play_16
            e.Layout.Override.MaxSelectedRows = 10
            e.Layout.Override.ShowInkButton = ShowInkButton.MouseEnter
            e.Layout.Override.BorderStyleRow = UIElementBorderStyle.Dotted

            ' Depends on SAANZ_ZH having been set by L_HOLE_SA before the data source was
            ' assigned.
            SAANZ.DisplayLayout.Override.DefaultRowHeight = SAANZ_ZH

            SAANZ.DisplayLayout.Bands(0).ColHeadersVisible = False
            ' Needed for the DragOver and DragDrop handlers below to receive drops.
            SAANZ.AllowDrop = True

            SAANZ.DisplayLayout.Bands(0).Columns("ART").Style = ColumnStyle.Edit
            SAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            SAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Dim X As UltraGridColumn
            Dim CH As String
            ' Every column becomes activate-only and joins group T1. ART is then made
            ' non-editable, centred, bold and coloured with SAANZ_FARBE_V and SAANZ_FARBE_H. Every
            ' other column, which is S1, is hidden and kept out of the column chooser, so it only
            ' carries data.
            For Each X In band.Columns
                X.CellActivation = Activation.ActivateOnly
                X.Group = band.Groups("T1")
                CH = X.Key.ToLower
                Select Case CH
                    Case "art"
                        With X.Header
                            .Caption = ""
                            .ToolTipText = ""
                            .Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                            .Appearance.BackColor = HeaderFarbe
                            .Appearance.FontData.Bold = DefaultableBoolean.True
                        End With
                        X.Width = 60

                        X.CellActivation = Activation.NoEdit
                        X.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        X.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                        X.CellAppearance.ForeColor = SAANZ_FARBE_V
                        X.CellAppearance.BackColor = SAANZ_FARBE_H
                        X.CellAppearance.FontData.Bold = DefaultableBoolean.True

                        X.AllowRowFiltering = DefaultableBoolean.False
                        X.Level = 0
                        X.TabStop = True
                    Case Else
                        X.Hidden = True
                        X.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next

            Dim HPo As Integer = 0
            ' HPo is a running position counter. With only ART visible, it places ART first.
            e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = HPo : HPo += 1

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim F As New GL.Fehlermeldung(st, ex)
            Exit Sub
        End Try

        ' When ZEBRA_EIN is on, every band gets AKT_ZEILE_V and AKT_ZEILE_H as the active-row
        ' colours.
        If ZEBRA_EIN = True Then
            Try
                For Each band In SAANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim F As New GL.Fehlermeldung(st, ex)
                Exit Sub
            End Try
        End If

        ' Applied whether or not ZEBRA_EIN is on, so the active cell is always drawn in Tomato.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Tomato

        'GRIDÜBERSETZUNG prüfen ------------------------
        iBSTranslate.iBSTranslateGrid(SAANZ)
        '----------------------------------------------

    End Sub

    Private Sub SAANZ_MouseEnter(sender As Object, e As EventArgs) Handles SAANZ.MouseEnter

        ' Each pass looks at the grid's current active row, not at the loop row, and deactivates
        ' it if it is activated. Any exception, such as when there is no active row, is caught and
        ' ignored.
        For Each row As UltraGridRow In SAANZ.Rows
            Try
                If SAANZ.ActiveRow.Activated = True Then
                    SAANZ.ActiveRow.Activated = False
                End If
            Catch ex As Exception

            End Try
        Next

    End Sub

    Private Sub SAANZ_MouseMove(sender As Object, e As MouseEventArgs) Handles SAANZ.MouseMove

    End Sub

    Private Sub SAANZ_SelectionDrag(sender As Object, e As CancelEventArgs) Handles SAANZ.SelectionDrag

        ' The SelectedRowsCollection itself is the drag payload. SAANZ_DragDrop reads it back by
        ' that type.
        SAANZ.DoDragDrop(SAANZ.Selected.Rows, DragDropEffects.Move)

    End Sub

    Private Sub SAANZ_DragOver(sender As Object, e As DragEventArgs) Handles SAANZ.DragOver

        ' Always allows a move, so the pointer shows a move cursor anywhere over the grid.
        e.Effect = DragDropEffects.Move
        Dim gb As Infragistics.Win.UltraWinGrid.UltraGrid = TryCast(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
        ' e.X and e.Y are screen coordinates, so they are converted to grid client coordinates
        ' before comparing them with the grid's size.
        Dim Pt As System.Drawing.Point = gb.PointToClient(New Point(e.X, e.Y))

        ' Auto-scrolls while dragging near an edge. Example: for a grid 300 pixels high, a pointer
        ' at client Y 290 is past 280, so the grid scrolls one line down; at Y 10 it scrolls one
        ' line up.
        If Pt.Y < 20 Then
            SAANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        ElseIf Pt.Y > (gb.Height - 20) Then
            SAANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
        End If

    End Sub

    Private Sub SAANZ_DragDrop(sender As Object, e As DragEventArgs) Handles SAANZ.DragDrop

        Dim Pt As System.Drawing.Point = SAANZ.PointToClient(New Point(e.X, e.Y))
        ' Hit-tests the drop point. GetContext with True also searches parent elements, so
        ' dropping on any cell finds its row.
        Dim el As Infragistics.Win.UIElement = SAANZ.DisplayLayout.UIElement.ElementFromPoint(Pt)
        Dim Zielzeile As UltraGridRow = TryCast(el.GetContext(GetType(UltraGridRow), True), UltraGridRow)

        ' A drop on a header or on an area outside any row gives Nothing, and no rows move.
        If Zielzeile IsNot Nothing Then
            ' Example: rows 5 and 6 are dropped on row 2. Row 5 moves to index 2 and i becomes 3,
            ' then row 6 moves to index 3, so they land as rows 2 and 3 in their original order.
            Dim i As Integer = Zielzeile.Index
            Dim SRC As SelectedRowsCollection = CType(e.Data.GetData(GetType(SelectedRowsCollection)), SelectedRowsCollection)
            If SRC IsNot Nothing Then
                For Each Zeile As UltraGridRow In SRC
                    ' Every dragged row is moved to the target index. Rows coming from below move
                    ' that index on by one, so the dragged rows keep their order.
                    Dim zi As Integer = Zeile.Index
                    SAANZ.Rows.Move(Zeile, i)
                    If zi >= i Then i += 1
                Next
            End If
        End If

    End Sub

End Class
