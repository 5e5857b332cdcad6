' Event handlers for the PVANZ_alt grid and the L_AUFRUF routine that opens other program forms.
' The grid handlers work as a pair for dragging: SelectionDrag hands the selected rows to
' DoDragDrop, DragOver scrolls near the edges, and DragDrop reads the same SelectedRowsCollection
' back and moves those rows to the row under the cursor. InitializeLayout leaves only the PRO
' checkbox column visible and editable. L_AUFRUF relies on shared form state such as H_NUMMER,
' DollarStatus, LetzteVariante and dtAUTAR to pick a form, show it modally and then refresh
' project data and clean up.
Imports GL
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub PVANZ_alt_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PVANZ_alt.MouseDown
        ' A right click resizes every column to fit its content, and a left click currently
        ' triggers nothing.
        Select Case e.Button
            Case MouseButtons.Right
                PVANZ_alt.PerformAction(UltraWinGrid.UltraGridAction.AutoFitAllColumns, False, False)
            Case MouseButtons.Left

        End Select
    End Sub
    Private Sub PVANZ_alt_MouseMove(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PVANZ_alt.MouseMove

    End Sub
    ''' <summary>
    ''' For each row in the grid, the currently active row is deactivated if it is activated. When
    ''' there is no active row, ActiveRow is Nothing, and the resulting exception is swallowed.
    ''' </summary>
    Private Sub PVANZ_alt_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PVANZ_alt.MouseEnter
        Dim ZeileEnum As Infragistics.Win.UltraWinGrid.RowEnumerator
        ZeileEnum = PVANZ_alt.Rows.GetEnumerator
        While ZeileEnum.MoveNext()
            With ZeileEnum.Current
                Try
                    If PVANZ_alt.ActiveRow.Activated Then PVANZ_alt.ActiveRow.Activated = False
                Catch ex As Exception

                End Try
            End With
        End While
    End Sub
    Private Sub PVANZ_alt_SelectionDrag(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PVANZ_alt.SelectionDrag
        ' The selected rows collection itself is the drag payload. PVANZ_alt_DragDrop retrieves it
        ' by the SelectedRowsCollection type, so the two handlers must agree on that type.
        PVANZ_alt.DoDragDrop(PVANZ_alt.Selected.Rows, DragDropEffects.Move)
    End Sub
    Private Sub PVANZ_alt_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PVANZ_alt.DragOver
        ' The Move effect is set on every pass so the drop is accepted anywhere over the grid,
        ' even between rows.
        e.Effect = DragDropEffects.Move

        Dim grid As UltraWinGrid.UltraGrid
        grid = TryCast(sender, UltraWinGrid.UltraGrid)

        Dim p As Point
        ' e.X and e.Y are screen coordinates, so they are converted to the grid's client space
        ' before the edge test.
        p = grid.PointToClient(New Point(e.X, e.Y))

        ' A 20 pixel band at the top and at the bottom auto-scrolls one line per DragOver event.
        ' For example, with a grid 300 pixels high, p.Y = 290 exceeds 280 and scrolls down, while
        ' p.Y = 150 does not scroll.
        If p.Y < 20 Then
            PVANZ_alt.ActiveRowScrollRegion.Scroll(UltraWinGrid.RowScrollAction.LineUp)
        ElseIf p.Y > grid.Height - 20 Then
            PVANZ_alt.ActiveRowScrollRegion.Scroll(UltraWinGrid.RowScrollAction.LineDown)
        End If
    End Sub
    Private Sub PVANZ_alt_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PVANZ_alt.DragDrop
        Dim UIE As UIElement
        ' Hit-testing the drop point finds the UI element under the cursor, and GetContext then
        ' walks up to the grid row that contains it.
        UIE = PVANZ_alt.DisplayLayout.UIElement.ElementFromPoint(PVANZ_alt.PointToClient(New Point(e.X, e.Y)))

        Dim row As UltraWinGrid.UltraGridRow
        row = TryCast(UIE.GetContext(GetType(UltraWinGrid.UltraGridRow), True), UltraWinGrid.UltraGridRow)

        Dim tindex As Integer

        ' A drop outside any row, such as on a header or empty area, leaves row as Nothing and
        ' nothing is moved.
        If Not row Is Nothing Then
            ' The target index is captured once, so every dragged row is moved to that same
            ' position in the order the selection enumerates them.
            tindex = row.Index

            Dim SelectedRows As UltraWinGrid.SelectedRowsCollection
            SelectedRows = CType(e.Data.GetData(GetType(UltraWinGrid.SelectedRowsCollection)), UltraWinGrid.SelectedRowsCollection)
            ' Data from any source other than PVANZ_alt_SelectionDrag carries no
            ' SelectedRowsCollection and ends the drop silently.
            If SelectedRows Is Nothing Then Exit Sub

            Dim rowEnum As UltraWinGrid.RowEnumerator
            rowEnum = SelectedRows.GetEnumerator()

            Dim row2 As UltraWinGrid.UltraGridRow
            Do While rowEnum.MoveNext
                row2 = rowEnum.Current
                PVANZ_alt.Rows.Move(row2, tindex)
            Loop
        End If
    End Sub
    Private Sub PVANZ_alt_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PVANZ_alt.InitializeLayout

        Try
            Dim band As UltraWinGrid.UltraGridBand
            Dim ColEnum As UltraWinGrid.ColumnEnumerator
            Dim tindex As Integer

            ' Only band 0 is configured. All columns are put into the single group T1 with one
            ' level, and the group header row is hidden.
            band = e.Layout.Bands(0)

            band.LevelCount = 1
            band.GroupHeadersVisible = False
            band.Groups.Clear()
            band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

            ' If no PRO column exists, this throws, the Catch reports the error and exits, and
            ' iBSTranslateGrid is never called.
            band.Columns("PRO").Style = UltraWinGrid.ColumnStyle.CheckBox
            band.Columns("PRO").Group = band.Groups("T1")
            band.Columns("PRO").Level = 0
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.XPThemed
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.RowSelectorAppearance.Image = My.Resources.play_16
            ' Selection is capped at 10 rows, which also caps how many rows one drag can move.
            e.Layout.Override.MaxSelectedRows = 10
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnCellActivate
            e.Layout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.FloatingSolid
            ' PVANZ_ZH and ActiveCellBorderThickness come from elsewhere in the class and fix the
            ' row height and the border widths.
            PVANZ_alt.DisplayLayout.Override.DefaultRowHeight = PVANZ_ZH
            PVANZ_alt.DisplayLayout.Bands(0).ColHeadersVisible = False
            PVANZ_alt.AllowDrop = True

            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.True

            PVANZ_alt.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            PVANZ_alt.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

            PVANZ_alt.DisplayLayout.Bands(0).Columns("PRO").Style = UltraWinGrid.ColumnStyle.CheckBox

            PVANZ_alt.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.Black
            PVANZ_alt.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.Honeydew


            ' Every column is first made read-only and placed in group T1. The PRO case then
            ' overrides this to AllowEdit, so the order of these assignments matters.
            ColEnum = band.Columns.GetEnumerator
            While ColEnum.MoveNext()
                With ColEnum.Current
                    '**************************************************************************
                    .CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    .Group = band.Groups("T1")
                    ' The key is lowercased before matching, so a column keyed "PRO" matches the
                    ' "pro" case.
                    Select Case .Key.ToLower
                        Case "pro"
                            .Header.Caption = "P r o j e k t f a v o r i t e n"
                            .Header.ToolTipText = "Projektfavoriten"
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                            .Header.Appearance.ForeColor = System.Drawing.Color.Black
                            .Header.Appearance.BackColor = System.Drawing.Color.Gainsboro
                            .Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

                            .Width = 60
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                            .CellAppearance.ForeColor = System.Drawing.Color.Blue
                            .CellAppearance.BackColor = PVANZ_BC
                            .CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0
                            .TabStop = True

                        ' Every column other than PRO is hidden and kept out of the column
                        ' chooser, so the user cannot bring it back.
                        Case Else
                            .Hidden = True
                            .ExcludeFromColumnChooser = UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                    '**************************************************************************
                End With
            End While

            ' PRO is placed at visible position 0, and tindex is left at 1.
            tindex = 0 : e.Layout.Bands(0).Columns("PRO").Header.VisiblePosition = tindex : tindex += 1

        Catch ex As Exception
            Dim SF As New StackTrace
            ' The error is passed to Fehlermeldung with the captured stack trace. The early exit
            ' skips the translation below.
            Dim objFehlermeldung As New Fehlermeldung(SF, ex, False, "")
            Exit Sub
        End Try

        ' Translation runs only after the layout has been set up without error.
        iBSTranslate.iBSTranslateGrid(PVANZ_alt)

    End Sub

    ''' <summary>
    ''' Opens the form named by _art as a modal dialog for the project in H_NUMMER, then refreshes
    ''' the project display and removes the user's temporary directory.
    ''' </summary>
    Private Sub L_AUFRUF(ByVal _art As String)
        ' Nothing happens while StartMerker is set or when no project number is entered.
        If StartMerker Then Exit Sub
        If H_NUMMER.Value = Nothing Then Exit Sub

        ' At ebene 2, the F8 button is clicked before any other work is done.
        If ebene = 2 Then F8.PerformClick()
        DollarStatus = 0

        Cursor.Current = Cursors.WaitCursor

        ' The shared project globals are filled from the current fields before the target form
        ' opens.
        PROJEKT_AKT = CStr(H_NUMMER.Value)
        PROJEKT_ANZ = CStr(H_NUMMER.Value & " " & A_PROJEKT.Value)
        BAUHERR_ANZ = "Bauherr: " & BAUHERR.Value

        Dim Forminstanz As New Form

        ' Each known _art maps to one form instance. The KABTK215, KABEN220 and KABRK300 cases and
        ' the KAL cases also record LetzteVariante, and the KAL cases record LetztesDruckProgramm
        ' too. LetzteVariante is shown in the toolbar tooltip at the end.
        Select Case _art
            Case "KABOZ111" : Forminstanz = KABOZ111

            Case "KABDT111"
                ' For KABDT111, KABAT111 and KABPO113, RTF_AKTIV is switched on when the tsm_RTF
                ' menu item is checked. It is never switched off here.
                If tsm_RTF.Checked = True And RTF_AKTIV = False Then
                    RTF_AKTIV = True
                End If
                Forminstanz = KABDT111

            Case "KABEU111" : Forminstanz = KABEU111
            Case "KABKD111" : Forminstanz = KABKD111
            Case "KABZG111" : Forminstanz = KABZG111
            Case "KABKA111" : Forminstanz = KABKA111
            Case "KABEA111" : Forminstanz = KABEA111

            Case "KABSB111" : Forminstanz = KABSB111

            Case "KABPA111" : Forminstanz = KABPA111

            Case "KABAT111"
                If tsm_RTF.Checked = True And RTF_AKTIV = False Then
                    RTF_AKTIV = True
                End If
                Forminstanz = KABAT111

            Case "KABSB111" : Forminstanz = KABSB111
            Case "KABAD111" : Forminstanz = KABAD111

            Case "KABAZ111"
                Forminstanz = KABAZ111

            Case "KABSP111" : Forminstanz = KABSP111
            Case "KABKT111" : Forminstanz = KABKT111

            Case "KABPO113"
                If tsm_RTF.Checked = True And RTF_AKTIV = False Then
                    RTF_AKTIV = True
                End If
                Forminstanz = KABPO113

            Case "KABSK210" : Forminstanz = KABSK210
            Case "KABKK213" : Forminstanz = KABKK213

            Case "KABTK215" : Forminstanz = KABTK215 : LetzteVariante = 215
            Case "KABEN220" : Forminstanz = KABEN220 : LetzteVariante = 220
            Case "KABRK300" : Forminstanz = KABRK300 : LetzteVariante = 380

            Case "QUICKY" : Forminstanz = QUICKY
            Case "KABKA215" : Forminstanz = KABKA215

            Case "KABKO113" : Forminstanz = KABKO113
            Case "KABUP113" : Forminstanz = KABUP113
            Case "KABDD113" : Forminstanz = KABDD113
            Case "KABNL113" : Forminstanz = KABNL113
            Case "KABGL113" : Forminstanz = KABGL113
            Case "KABSA113" : Forminstanz = KABSA113
            Case "KABVA220" : Forminstanz = KABVA220

            Case "KAL113" : Forminstanz = KAL113 : LetztesDruckProgramm = "KAL113" : LetzteVariante = 113
            Case "KAL280" : Forminstanz = KAL280 : LetztesDruckProgramm = "KAL280" : LetzteVariante = 280
            Case "KAL285" : Forminstanz = KAL285 : LetztesDruckProgramm = "KAL285" : LetzteVariante = 285

            Case "KABAR700" : Forminstanz = KABAR700
            Case "KABIE790" : Forminstanz = KABIE790
            Case "KAL250" : Forminstanz = KAL250 : LetztesDruckProgramm = "KAL250" : LetzteVariante = 250

            Case "KABXR111" : Forminstanz = KABXR111

            ' An unknown _art shows a message naming it and returns without opening a form or
            ' touching any data.
            Case Else
                ASKText = ""
                PutItemID(ASKText, "T0", "Diese Datenart oder dieses Programm wird noch nicht unterstützt!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Art: " & _art)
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
                DollarStatus = 0 : ASK()
                Exit Sub
        End Select

        ' With tsm_Programmauswahl checked, the user is asked whether to delete the KAVOR record
        ' for this user and program before the form opens.
        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm '" & _art & "' wird jetzt aktiv!")
            PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "Ja (Löschen)")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0 : ASK()

            ' DollarStatus is reset to 0 before ASK, so the delete runs only when ASK leaves it at
            ' 2.
            If DollarStatus = 2 Then
                Using OdbcKABINE = New Odbc.OdbcCommand
                    Try
                        OdbcKABINE.Connection = cnnPGMKAIBS
                        OdbcKABINE.Parameters.Clear()
                        OdbcKABINE.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        ' ODBC binds the ? placeholders by position, so the parameters must be
                        ' added as BENUTZER first and then PROGRAMM.
                        OdbcKABINE.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        OdbcKABINE.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = _art
                        OdbcKABINE.CommandType = CommandType.Text
                        ' A failed delete is ignored, and the form opens anyway.
                        OdbcKABINE.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If
        End If

        Try
            ' This form is disabled while the dialog is open, and the Finally block re-enables it
            ' even if ShowDialog throws.
            Enabled = False
            Forminstanz.AutoScroll = True
            Forminstanz.ShowInTaskbar = False
            ' The instance is disposed right after its dialog closes.
            Forminstanz.ShowDialog() : Forminstanz.Dispose()
        Catch ex As Exception
        Finally
            Enabled = True
        End Try

        L_DYN_AUS()

        ' When a follow-up program was set, L_AUFRUF_QUICKY runs next.
        If FolgeProgramm <> "" Then
            Dim Programm As String = FolgeProgramm
            L_AUFRUF_QUICKY()
        End If

        H_NUMMER.Focus()

        Dim AutArNummerGefunden As Boolean = False
        Try
            ' Scans dtAUTAR for PROJEKT_NR. If the scan throws, the flag stays False and the
            ' number is added anyway.
            For i As Integer = 0 To dtAUTAR.Rows.Count - 1
                If dtAUTAR.Rows(i).Item("NUMMER") = PROJEKT_NR Then
                    AutArNummerGefunden = True
                End If
            Next
        Catch ex As Exception

        End Try

        If AutArNummerGefunden = False Then
            ' PROJEKT_NR is added at most once, unless the scan above fails.
            dtAUTAR.Rows.Add(PROJEKT_NR)
        End If

        ' The project display is refreshed with the number still in H_NUMMER.
        L_ANZ_PRO(H_NUMMER.Value)

        ' The user's subfolder under TMPDIR is deleted recursively, and a failed delete is
        ' ignored.
        If IO.Directory.Exists(TMPDIR & AppVar.BENUTZER) Then
            Try
                IO.Directory.Delete(TMPDIR & AppVar.BENUTZER, True)
            Catch ex As Exception

            End Try
        End If
        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante
    End Sub

End Class
