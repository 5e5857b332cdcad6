' Drives a formula list grid (RBANZ) and the buttons around it. Clicking a row clears FOR_AUF,
' unselects every row of FOANZ, ticks CB_REB and shows a preview picture for the row's RNR. The
' layout handler shows only the RNR and BEZ columns, in one group, with one selectable row.
' Clicking FOR_AUF copies KZ and FOR_AUF's text into the KABME310 fields and then fires F8.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL
Partial Friend Class KABFO310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub RBANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles RBANZ.ClickCell

        ' FOR_AUF is cleared before either early exit, so it is emptied even when StartMerker is
        ' set or no row is active.
        FOR_AUF.Text = ""

        If StartMerker = True Then Exit Sub
        If RBANZ.ActiveRow Is Nothing Then Exit Sub


        ' Deactivates and deselects every FOANZ row, so no FOANZ row stays active while an RBANZ
        ' row is chosen.
        Dim ROW As UltraGridRow
        For Each ROW In FOANZ.Rows
            ROW.Activated = False
            ROW.Selected = False
        Next

        CB_REB.Checked = True


        ' With no image folder set, the picture box is hidden. Otherwise the file name is "F" plus
        ' the trimmed RNR, so a folder X and an RNR of " 12 " give X\F12.png.
        If REB_BILDER = "" Then
            PB_FOR.Hide()
        Else
            PB_FOR.Show()
            PB_FOR.ImageLocation = REB_BILDER & "\F" & iBSStr(RBANZ.ActiveRow.Cells("RNR").Value).Trim & ".png"

        End If

    End Sub

    Private Sub RBANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles RBANZ.InitializeLayout

        ' With ZEBRA_EIN set, the shared colour routine styles the grid. Otherwise the grid gets
        ' dotted cell and row borders and vertically centred text.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(RBANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            RBANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Dotted
            RBANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Dotted
            RBANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        Try

            With e.Layout.Bands(0)

                ' Puts every column into the one group "T1" on a single level and hides group
                ' headers and the group-by box, so the grid shows as a flat list.
                .LevelCount = 1
                .Groups.Clear()
                .ClearGroupByColumns()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = DefaultableBoolean.True

                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver


                ' At most one row can be selected, which matches the click handler reading a
                ' single ActiveRow.
                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

                RBANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                RBANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                RBANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                RBANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                RBANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                Dim Spalte As UltraGridColumn
                For Each Spalte In .Columns

                    Spalte.CellActivation = Activation.NoEdit
                    Spalte.Group = .Groups("T1")

                    ' Keys are lower-cased, so a key such as "RNR" matches "rnr". Any column other
                    ' than rnr and bez is hidden.
                    Select Case Spalte.Key.ToLower

                        Case "rnr"

                            Spalte.Header.Caption = "Formel"
                            Spalte.Width = 60
                            Spalte.Header.Appearance.TextHAlign = HAlign.Center
                            Spalte.Header.Appearance.BackColor = HeaderFarbe

                            Spalte.CellAppearance.TextHAlign = HAlign.Center
                            Spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Spalte.CellAppearance.BackColor = OZANZ_FARBE_H

                            Spalte.AllowRowFiltering = DefaultableBoolean.False

                            ' When ZEBRA_EIN is off, the TLANZ colours replace the OZANZ colours
                            ' set just above.
                            If ZEBRA_EIN = False Then
                                Spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Spalte.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        Case "bez"

                            Spalte.Header.Caption = "REB Formeln"
                            Spalte.Width = 200
                            Spalte.Header.Appearance.TextHAlign = HAlign.Center
                            Spalte.Header.Appearance.BackColor = HeaderFarbe

                            Spalte.CellAppearance.TextHAlign = HAlign.Center
                            Spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Spalte.CellAppearance.BackColor = OZANZ_FARBE_H

                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0

                            Spalte.Level = 0
                            If ZEBRA_EIN = False Then
                                Spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Spalte.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        Case Else

                            Spalte.Hidden = True

                    End Select

                Next

                ' Fixes the display order: RNR first, then BEZ. If either key is missing, the
                ' indexer throws and the Catch below handles it.
                Dim VPOS% = 0
                e.Layout.Bands(0).Columns("RNR").Header.VisiblePosition = VPOS
                VPOS += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = VPOS
                VPOS += 1

            End With

        Catch ex As Exception
            ' The exception is handed to Fehlermeldung with a stack trace that includes file
            ' information, and the method then goes on to the colour step below.
            Dim st As New StackTrace(True)
            Dim F As New Fehlermeldung(st, ex)

        End Try

        Try

            Dim QB As UltraGridBand
            ' Gives the active row the AKT_ZEILE colours in every band, then passes the grid to
            ' the translation routine.
            For Each QB In RBANZ.DisplayLayout.Bands
                With QB.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next

            iBSTranslate.iBSTranslateGrid(RBANZ)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim F As New Fehlermeldung(st, ex)
        End Try

    End Sub

    ''' <summary>
    ''' This handler is wired to FOR_AUF.Click. It stores KZ's value and FOR_AUF's text before
    ''' raising F8's Click, so that handler can read them.
    ''' </summary>
    Private Sub FOR_AUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FOR_AUF.Click

        KABME310_KZ = KZ.Value
        KABME310_TERM = FOR_AUF.Text
        F8.PerformClick()

    End Sub

    Private Sub F4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F4.Click
        ' F4 only minimises the form and does not close it.
        Me.WindowState = FormWindowState.Minimized
    End Sub

End Class
