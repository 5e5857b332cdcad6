' Sets up the project grid PRANZ when it builds its layout, and loads and drives the catalogue
' grid KTANZ for choosing a value for the KATALOG field. PRANZ_InitializeLayout applies colours,
' shows only four columns in a fixed order and then applies the saved layout and translation.
' L_HOLE_KT fills dtKASKAT from table KASKAT and binds KTANZ through the view dvKASKAT. The key,
' click and row-activate handlers then copy the chosen row's NUMMER (and BEZ) into KATALOG and
' A_KATALOG. The Enter and click handlers pass dvKASKAT to SUCHEN, so L_HOLE_KT must have filled
' it before they run.
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "PRANZ"
    ''' <summary>
    ''' Runs while PRANZ builds its layout. The status text is set and the form refreshed first, so
    ''' the message is painted before the long setup.
    ''' </summary>
    Private Sub PRANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
        Handles PRANZ.InitializeLayout
        iBS_SetStatusText("Aufbereiten Projektanzeige...")
        Me.Refresh()
        ' With ZEBRA_EIN, iBSuGrid_InitFarben gives alternating row colours. Otherwise solid cell
        ' and row borders are used, and each visible column gets OZANZ_FARBE_V/H as fixed colours
        ' in the loop below.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(PRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            PRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            PRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            PRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        Try
            ' Everything here acts on band 0 only. One level and a single hidden group "T1" put
            ' every column on one visual row.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
                ' RowSelect on click plus MaxSelectedRows = 1 means a click on any cell selects
                ' the whole row, and never more than one row.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never

                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

                PRANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
                PRANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                PRANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
                PRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                PRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue()
                PRANZ.DisplayLayout.Override.DefaultRowHeight = pranz_zh
                ' The global switch SuchzeileInGrid turns on a filter row with "Contains" as the
                ' default operator. The four visible columns below still set AllowRowFiltering to
                ' False.
                If iBSVariable.GLDLLVar.SuchzeileInGrid Then
                    PRANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                    PRANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Contains
                Else
                    PRANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                    PRANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Default
                End If
                ' Keys are compared in lower case, so the database field case does not matter.
                ' Every column is set to Disabled, which makes the grid read-only. Any column
                ' other than the four named ones is hidden and left out of the column chooser, so
                ' extra query fields never appear.
                For Each col In .Columns
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    col.Group = .Groups("T1")
                    Select Case col.Key.ToLower
                        Case "nummer"
                            col.Header.Caption = "Nummer"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                        Case "kubez1"
                            col.Header.Caption = "Bezeichnung 1"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                        Case "kubez2"
                            col.Header.Caption = "Bezeichnung 2"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                        Case "bauherr"
                            ' The "bauherr" column is shown with the caption "AG". Apart from
                            ' captions and widths, all four cases use identical settings.
                            col.Header.Caption = "AG"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                        Case Else
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next

                ' Assigns visible positions 0 to 3 in the order NUMMER, KUBEZ1, KUBEZ2, BAUHERR.
                ' If a column is missing, the lookup throws; the Catch then builds a Fehlermeldung
                ' and leaves the sub, which skips the active-row colours, saved layout and
                ' translation.
                Dim PRANZ_VP As Integer = 0
                e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = PRANZ_VP : PRANZ_VP += 1
                e.Layout.Bands(0).Columns("KUBEZ1").Header.VisiblePosition = PRANZ_VP : PRANZ_VP += 1
                e.Layout.Bands(0).Columns("KUBEZ2").Header.VisiblePosition = PRANZ_VP : PRANZ_VP += 1
                e.Layout.Bands(0).Columns("BAUHERR").Header.VisiblePosition = PRANZ_VP : PRANZ_VP += 1
            End With
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        End Try


        ' Only in zebra mode are the active-row colours AKT_ZEILE_V/H applied, and they go on each
        ' band's override.
        If ZEBRA_EIN Then
            Dim grid_band As Infragistics.Win.UltraWinGrid.UltraGridBand
            Dim grid_overide As Infragistics.Win.UltraWinGrid.UltraGridOverride
            Try
                For Each grid_band In PRANZ.DisplayLayout.Bands
                    grid_overide = grid_band.Override
                    grid_overide.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    grid_overide.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    grid_overide = Nothing
                Next
            Catch ex As Exception
                Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                Exit Sub
            End Try
        End If
        ' A saved layout is loaded only when iBSLayoutVerwalten is set. Because it comes after the
        ' defaults above, its settings take precedence. Translation runs after captions and layout
        ' are final.
        If PRANZ.iBSLayoutVerwalten Then PRANZ.iBSLayoutLaden()
        iBSTranslate.iBSTranslateGrid(PRANZ)
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
#End Region

#Region "KTANZ"
    ''' <summary>
    ''' Unbinds and hides KTANZ before querying, so the grid never shows a half-filled table.
    ''' </summary>
    Private Sub L_HOLE_KT()
        KTANZ.DataSource = Nothing
        KTANZ.Hide()
        Dim odbcCommand As New Odbc.OdbcCommand
        odbcCommand.Parameters.Clear()

        Try
            odbcCommand.Connection = cnnPGMKAIBS
            ' ODBC binds the "?" placeholders by position, so the Add calls must stay in the same
            ' order as FIRMA, TYP, NUMMER. NUMMER is passed as the character "0", so the ">" test
            ' compares against the string "0".
            odbcCommand.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? AND NUMMER > ? ORDER BY NUMMER"
            odbcCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KT_FIRMA
            odbcCommand.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "M"
            odbcCommand.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            odbcCommand.CommandType = CommandType.Text
            daKASKAT.SelectCommand = odbcCommand
            dtKASKAT = New DataTable
            daKASKAT.Fill(dtKASKAT)
            ' With no matching rows the sub returns early. KTANZ stays unbound, and dvKASKAT keeps
            ' whatever view it held before.
            If dtKASKAT.Rows.Count = 0 Then Exit Sub
            ' ALL joins the trimmed NUMMER and BEZ with no separator. For example, NUMMER " 12 "
            ' and BEZ "Tiefbau " become "12" and "Tiefbau", which gives ALL "12Tiefbau".
            dtKASKAT.Columns.Add("ALL", GetType(System.String))
            For i = 0 To dtKASKAT.Rows.Count - 1
                With dtKASKAT.Rows(i)
                    .Item("NUMMER") = iBSStr(dtKASKAT.Rows(i).Item("NUMMER")).Trim
                    .Item("BEZ") = iBSStr(dtKASKAT.Rows(i).Item("BEZ")).Trim
                    .Item("ALL") = .Item("NUMMER") & .Item("BEZ")
                End With
            Next i

            dvKASKAT = New DataView(dtKASKAT)
            ' An empty RowFilter lets every loaded row through to KTANZ.
            dvKASKAT.RowFilter = ""
            KTANZ.DataSource = dvKASKAT
        Catch ex As Exception

        Finally
            ' The command is disposed even when the query fails. daKASKAT.SelectCommand still
            ' points at this disposed command afterwards.
            If Not odbcCommand Is Nothing Then odbcCommand.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Ignored while StartMerker is set. Each key is mapped to a grid action, and e.Handled stops
    ''' the default key handling. Left and Right move between cells the way Tab and Shift+Tab do.
    ''' </summary>
    Private Sub KTANZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles KTANZ.KeyDown
        If StartMerker Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Up
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)
                e.Handled = True
            Case Keys.Down
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)
                e.Handled = True
            Case Keys.Right
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case Keys.Left
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
            Case Keys.PageDown
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case Keys.PageUp
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            Case Keys.Home
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
                e.Handled = True
            Case Keys.End
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowInGrid, False, False)
                e.Handled = True
            ' Enter takes NUMMER from the active row into KATALOG, calls SUCHEN on dvKASKAT with
            ' an empty string, and then searches for that number again. Unlike a click, Enter does
            ' not set A_KATALOG and moves focus to F8.
            Case Keys.Enter
                Try
                    KATALOG.Value = iBSStr(KTANZ.ActiveRow.Cells("NUMMER").Value).Trim
                    SUCHEN(dvKASKAT, "", False)
                    For Each ROW In KTANZ.Rows
                        ' The cell value is compared untrimmed against the trimmed KATALOG. This
                        ' matches only because L_HOLE_KT already trimmed NUMMER. Rows before the
                        ' match are deactivated and deselected, and the loop stops at the first
                        ' match.
                        If iBSStr(ROW.Cells("NUMMER").Value) = iBSStr(KATALOG.Value).Trim Then
                            ROW.Activated = True
                            ROW.Selected = True
                            ' ActiveRow is the row just activated, so the match is scrolled into
                            ' view.
                            KTANZ.ActiveRowScrollRegion.ScrollRowIntoView(KTANZ.ActiveRow)
                            Exit For
                        Else
                            ROW.Activated = False
                            ROW.Selected = False
                        End If
                    Next
                Catch ex As Exception

                End Try
                F8.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Does the same as Enter, but also copies BEZ into A_KATALOG and returns focus to KATALOG.
    ''' Errors from missing cells or SUCHEN are caught, and focus still moves.
    ''' </summary>
    Private Sub KTANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles KTANZ.ClickCell
        If KTANZ.ActiveRow Is Nothing Then Exit Sub
        Try
            KATALOG.Value = iBSStr(KTANZ.ActiveRow.Cells("NUMMER").Value).Trim

            A_KATALOG.Value = iBSStr(KTANZ.ActiveRow.Cells("BEZ").Value).Trim
            SUCHEN(dvKASKAT, "", False)
            For Each ROW In KTANZ.Rows
                If iBSStr(ROW.Cells("NUMMER").Value) = iBSStr(KATALOG.Value).Trim Then
                    ROW.Activated = True
                    ROW.Selected = True
                    KTANZ.ActiveRowScrollRegion.ScrollRowIntoView(KTANZ.ActiveRow)
                    Exit For
                Else
                    ROW.Activated = False
                    ROW.Selected = False
                End If
            Next
        Catch ex As Exception

        End Try

        KATALOG.Focus()
    End Sub
    ''' <summary>
    ''' Keeps KATALOG and A_KATALOG in step with arrow-key or programmatic row changes, but only
    ''' while B_KT_MERKER is set. Activations made by the Enter and click loops also trigger it.
    ''' </summary>
    Private Sub KTANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles KTANZ.AfterRowActivate
        If KTANZ.ActiveRow Is Nothing Then Exit Sub
        If Not B_KT_MERKER Then Exit Sub
        KATALOG.Value = iBSStr(KTANZ.ActiveRow.Cells("NUMMER").Value).Trim
        A_KATALOG.Value = iBSStr(KTANZ.ActiveRow.Cells("BEZ").Value).Trim
    End Sub
#End Region

End Class
