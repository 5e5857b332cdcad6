' Sets up the WGANZ grid when its layout is initialized, showing a busy status text while the work
' runs. Zebra mode uses alternating colors from a helper; otherwise cells get solid borders and
' per-column colors. Band 0 is reduced to two read-only columns, NUMMER and BEZ1, in a single
' hidden-header group and in a fixed order. All other columns are hidden. In zebra mode every band
' then gets active-row colors, a saved layout may override the defaults, and the grid is
' translated before the status text is cleared.
Imports CYLARIA.ENTW.iBS
Imports System.Drawing
Imports System.Data.OleDb
Imports Infragistics
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports combit.ListLabel27
Imports System.Windows.Forms

Partial Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub WGANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles WGANZ.InitializeLayout
        iBS_SetStatusText("Aufbereiten Wartengruppenanzeige...")
        ' Repaints the form so the status text appears before the layout work starts.
        Me.Refresh()

        ' The two branches exclude each other, and the per-column colors at the NUMMER and BEZ1
        ' cases apply only when zebra mode is off.
        If (ZEBRA_EIN) Then
            iBSuGrid_InitFarben(WGANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            With WGANZ.DisplayLayout.Override
                .BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                .BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                .CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End With
        End If

        Try
            With e.Layout.Bands(0)

                .LevelCount = 1

                ' Clearing the groups first means a repeated initialization starts from an empty
                ' collection before "T1" is added again.
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True


                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex

                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver


                e.Layout.Override.MaxSelectedRows = 1                                     'maximal 1 zeile auswählbar
                e.Layout.Override.ShowInkButton = ShowInkButton.Always
                WGANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                WGANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' The column key is compared in lower case, so the match does not depend on how
                ' the data source spells the name.
                For Each Column In .Columns
                    Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    Column.Group = .Groups("T1")
                    Select Case Column.Key.ToLower
                        Case "nummer"
                            ' The caption shows the number of rows in dtKASGEW at the moment of
                            ' layout; for example, 12 rows gives "Nr. [12]".
                            Column.Header.Caption = "Nr. [" & dtKASGEW.Rows.Count & "]"
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            If (Not ZEBRA_EIN) Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            Column.Level = 0

                        Case "bez1"
                            Column.Header.Caption = "Bezeichnung"
                            Column.Width = 200
                            Column.Header.Appearance.TextHAlign = HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            If (Not ZEBRA_EIN) Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            Column.Level = 0

                        Case Else
                            ' Hidden columns are also taken out of the column chooser, so the user
                            ' cannot show them again.
                            Column.Hidden = True
                            Column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select
                Next

                ' The counter gives NUMMER position 0 and BEZ1 position 1. If either key is
                ' missing, the exception goes to the Catch below.
                Dim index As Integer = 0

                e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = index : index += 1
                e.Layout.Bands(0).Columns("BEZ1").Header.VisiblePosition = index : index += 1
            End With
        Catch ex As Exception
            ' After the error is reported, the method returns early and skips the remaining steps,
            ' including clearing the status text.
            Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        If (ZEBRA_EIN) Then
            Try
                ' The loop covers every band, not only band 0.
                With WGANZ.DisplayLayout.Bands.GetEnumerator
                    Do While .MoveNext
                        With .Current.Override
                            .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                            .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                        End With
                    Loop
                End With

            Catch ex As Exception
                Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' A saved layout is loaded after the defaults, so its settings take precedence when layout
        ' management is enabled.
        If (WGANZ.iBSLayoutVerwalten) Then WGANZ.iBSLayoutLaden()

        ' Translation runs after any saved layout is loaded, so it works on the captions as they
        ' stand at that point.
        GL.iBSTranslate.iBSTranslateGrid(WGANZ)

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
End Class
