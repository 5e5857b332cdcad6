' Sets up and drives the position grid S1ANZ of the KABDD113 form and the form's start-up. L_START
' runs the init routines, opens two database connections and applies colours while StartMerker is
' True, and the grid's KeyDown handler ignores every key during that time. InitializeLayout shows
' only the columns DO and KT, read-only and in one group, and hides all others. Enter and cell
' clicks still read the hidden columns S5 to S1 of the active row and pass their trimmed values to
' L_HOLE_OZ. When ScrollenAktiv is set, the next click only clears it and loads nothing.
Imports GL
Imports CYLARIA.ENTW.iBS
Partial Friend Class KABDD113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub S1ANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles S1ANZ.KeyDown
        ' Keys pressed while L_START is running are ignored entirely, Enter included.
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue

            ' The navigation cases are empty, so e.Handled stays False and the grid moves the
            ' active cell with its own default handling.
            Case System.Windows.Forms.Keys.Up 'Nach oben

            Case System.Windows.Forms.Keys.Down 'Nach unten

            Case System.Windows.Forms.Keys.Right 'Nach rechts

            Case System.Windows.Forms.Keys.Left 'Nach links

            Case System.Windows.Forms.Keys.PageDown 'Seite nach unten

            Case System.Windows.Forms.Keys.PageUp 'Seite nach oben

            Case System.Windows.Forms.Keys.Home 'zu Beginn

            Case System.Windows.Forms.Keys.End 'ans Ende

            Case System.Windows.Forms.Keys.Enter
                ' Arguments go in reverse column order, S5 first down to S1. Any exception, for
                ' example when there is no active row, is swallowed, so Enter then simply does
                ' nothing.
                Try
                    L_HOLE_OZ(iBSStr(S1ANZ.ActiveRow.Cells("S5").Value).Trim, iBSStr(S1ANZ.ActiveRow.Cells("S4").Value).Trim, iBSStr(S1ANZ.ActiveRow.Cells("S3").Value).Trim, iBSStr(S1ANZ.ActiveRow.Cells("S2").Value).Trim, iBSStr(S1ANZ.ActiveRow.Cells("S1").Value).Trim)
                Catch ex As Exception

                End Try
                ' Marking the key handled stops the grid from processing Enter itself, even when
                ' the lookup above failed.
                e.Handled = True

        End Select

    End Sub
    Private Sub PRANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles S1ANZ.ClickCell
        ' A set ScrollenAktiv absorbs exactly one click: the flag is cleared and no lookup
        ' happens, and the following click loads normally.
        If ScrollenAktiv = True Then
            ScrollenAktiv = False
            Exit Sub
        End If
        ' Same call as for Enter, but with no Try and no StartMerker check, so a missing active
        ' row raises an exception here.
        L_HOLE_OZ(iBSStr(S1ANZ.ActiveRow.Cells("S5").Value).Trim, iBSStr(S1ANZ.ActiveRow.Cells("S4").Value).Trim, iBSStr(S1ANZ.ActiveRow.Cells("S3").Value).Trim, iBSStr(S1ANZ.ActiveRow.Cells("S2").Value).Trim, iBSStr(S1ANZ.ActiveRow.Cells("S1").Value).Trim)
    End Sub
    Private Sub S1ANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles S1ANZ.InitializeLayout

        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        ' Refresh repaints the form so the status text is visible before the layout work starts.
        Refresh()
        ' With zebra colouring, iBSuGrid_InitFarben supplies the colours. Otherwise the cells get
        ' dotted borders and middle-aligned text, and the per-column colours below are applied
        ' only in that case.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(S1ANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            S1ANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
            S1ANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
            S1ANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try

            With e.Layout.Bands(0)
                ' The band is reduced to one level and one group T1 with a hidden header; the
                ' column loop puts every column into this group.
                .LevelCount() = 1 'Anzahl der Level reduzieren
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

            End With

            With e.Layout
                .GroupByBox.Hidden = True 'Grupierungszeile unterdrücken
                .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                ' Empty rows fill the grid area below the last data row.
                .EmptyRowSettings.ShowEmptyRows = True

                S1ANZ.DisplayLayout.Override.InvalidValueBehavior = Infragistics.Win.UltraWinGrid.InvalidValueBehavior.RestoreOriginalValue
                S1ANZ.AllowDrop = False

                .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                .Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.PositionNumbers
                .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
                .Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand

                .Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                .Override.RowSelectorAppearance.BackColor = Color.Silver

                ' Only one row can be selected at a time.
                .Override.MaxSelectedRows = 1
                .Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnRowActivation

                .Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                .Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                .Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                .Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.SelectCell

                S1ANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                S1ANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                S1ANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                S1ANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                S1ANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                S1ANZ.DisplayLayout.Override.DefaultRowHeight = 25

            End With

            With e.Layout.Bands(0)

                For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    ' NoEdit makes every cell read-only; a click selects the cell and raises
                    ' ClickCell.
                    column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

                    column.Group = .Groups.Item("T1")

                    ' Keys are compared in lower case, so "DO" and "do" both match. Every column
                    ' other than do and kt is hidden, including S1 to S5, which the handlers still
                    ' read.
                    Select Case column.Key.ToLower()

                        Case "do"
                            column.Header.Caption = "Titelnummer"
                            column.Width = 70
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                        Case "kt"
                            column.Header.Caption = "Titelbezeichnung"
                            column.Width = 190
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0

                        Case Else
                            column.Hidden = True
                    End Select

                Next

                Dim sp As Integer = 0
                ' DO is placed first and KT second. If either key is missing, the lookup throws
                ' and the Catch below reports the error and leaves, skipping the translation and
                ' Show.
                e.Layout.Bands(0).Columns("DO").Header.VisiblePosition = sp : sp += 1
                e.Layout.Bands(0).Columns("KT").Header.VisiblePosition = sp : sp += 1

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            ' The error is reported from the stack trace and the exception, and the handler exits,
            ' so the rest of the layout is not applied.
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        If ZEBRA_EIN = True Then
            Try
                ' Active-row colours are set on every band, but only with zebra colouring.
                For Each vgband As Infragistics.Win.UltraWinGrid.UltraGridBand In S1ANZ.DisplayLayout.Bands

                    With vgband.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If

        ' Translation runs after the captions have been set, so it works on the final header
        ' texts.
        iBSTranslateGrid(S1ANZ)

        S1ANZ.Show()

    End Sub
    Sub L_START()
        START_INI()
        L_SCHRIST()
        PALAB(Me)
        ' From here until the end of L_START the KeyDown handler ignores all keys.
        StartMerker = True

        Try
            ' The connections are opened in order, so if the first fails the second is not tried.
            ' A failure only sets DollarStatus to -999, and start-up continues.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        Me.Text = Me_Text
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H
        ' L_HOLE_VG runs only after both connection attempts have finished.
        L_HOLE_VG()
        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H
        F8.ForeColor = BAR_Global.F8_FARBE_V
        F8.BackColor = BAR_Global.F8_FARBE_H
        ' F8 starts disabled.
        F8.Enabled = False

        SCHRITTWEITE.ForeColor = FARBE_WIF_V
        SCHRITTWEITE.BackColor = FARBE_WIF_H
        SCHRITTWEITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)

        ' Keys are handled again from here on.
        StartMerker = False
    End Sub
End Class
