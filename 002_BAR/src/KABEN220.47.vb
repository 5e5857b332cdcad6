' Loads the group "A" rows of table KABKOA for the current FIRMA and PROJEKT and offers them in
' the entry grid EKEIN and in the pick-list grid KAANZ. L_HOLE_KOA fills the shared
' BAR_Global.dtKABKOA and copies it into EKEIN's "ka_" value list and nine caption labels.
' L_HOLE_KZ refills the same table and binds it to KAANZ, whose InitializeLayout handler shapes
' the columns. Picking a KAANZ row by click or Enter writes its number into EKEIN's active row,
' runs L_PRUEF_KA, and then opens either the STD or the KOS cell for input according to the ART
' value. Both loaders swap BAR_Global.dtKABKOA for a new table, and the pick handlers read that
' shared field, so the order of loading and picking decides which rows they see.
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Form-Subs"

    ''' <summary>
    ''' Fills BAR_Global.dtKABKOA and builds EKEIN's "ka_" value list from it. Each item stores the
    ''' trimmed NUMMER as its data value and shows "NUMMER-KBEZ"; for example, NUMMER " 3 " with
    ''' KBEZ "Material" becomes value "3" shown as "3-Material". Errors go to Fehlermeldung and end
    ''' the method without being rethrown.
    ''' </summary>
    Private Sub L_HOLE_KOA()
        Dim cmd As New System.Data.Odbc.OdbcCommand

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the three ? placeholders by position, in the order the parameters are
            ' added below, so FIRMA, PROJEKT and GRUPPE must stay in that order.
            cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            cmd.CommandType = CommandType.Text
            ' L_HOLE_KZ assigns its own command to the same shared adapter, so the adapter's
            ' select command is whichever loader ran last.
            BAR_Global.daKABKOA.SelectCommand = cmd

            ' A new DataTable replaces the shared field instead of the old one being refilled, so
            ' anything still bound to the previous table object keeps its old rows.
            BAR_Global.dtKABKOA = New DataTable
            BAR_Global.dtKABKOA.Clear()

            BAR_Global.daKABKOA.Fill(BAR_Global.dtKABKOA)

            ' With no rows the method returns before the value list and labels are touched, so
            ' they keep whatever an earlier call left in them.
            If BAR_Global.dtKABKOA.Rows.Count = 0 Then
                Exit Sub
            End If

            EKEIN.DisplayLayout.ValueLists.Add("ka_")

            Dim vli As New Infragistics.Win.ValueListItem
            Dim Nummer, Bez As String

            With BAR_Global.dtKABKOA
                For i = 0 To BAR_Global.dtKABKOA.Rows.Count - 1
                    With EKEIN.DisplayLayout.ValueLists("ka_").ValueListItems
                        Nummer = GLModule.iBSStr(BAR_Global.dtKABKOA.Rows(i).Item("NUMMER")).Trim
                        Bez = GLModule.iBSStr(BAR_Global.dtKABKOA.Rows(i).Item("KBEZ")).Trim
                        .Add(Nummer, Nummer & "-" & Bez)
                        ' Only numbers 1 to 9 have a caption label. A row numbered 10 or higher
                        ' still gets a value-list item but no label, and a label whose number is
                        ' absent keeps its previous text.
                        If GLModule.iBSStr(BAR_Global.dtKABKOA.Rows(i).Item("NUMMER")).Trim = "1" Then
                            KAANZ_KA1.Text = Bez
                        ElseIf GLModule.iBSStr(BAR_Global.dtKABKOA.Rows(i).Item("NUMMER")).Trim = "2" Then
                            KAANZ_KA2.Text = Bez
                        ElseIf GLModule.iBSStr(BAR_Global.dtKABKOA.Rows(i).Item("NUMMER")).Trim = "3" Then
                            KAANZ_KA3.Text = Bez
                        ElseIf GLModule.iBSStr(BAR_Global.dtKABKOA.Rows(i).Item("NUMMER")).Trim = "4" Then
                            KAANZ_KA4.Text = Bez
                        ElseIf GLModule.iBSStr(BAR_Global.dtKABKOA.Rows(i).Item("NUMMER")).Trim = "5" Then
                            KAANZ_KA5.Text = Bez
                        ElseIf GLModule.iBSStr(BAR_Global.dtKABKOA.Rows(i).Item("NUMMER")).Trim = "6" Then
                            KAANZ_KA6.Text = Bez
                        ElseIf GLModule.iBSStr(BAR_Global.dtKABKOA.Rows(i).Item("NUMMER")).Trim = "7" Then
                            KAANZ_KA7.Text = Bez
                        ElseIf GLModule.iBSStr(BAR_Global.dtKABKOA.Rows(i).Item("NUMMER")).Trim = "8" Then
                            KAANZ_KA8.Text = Bez
                        ElseIf GLModule.iBSStr(BAR_Global.dtKABKOA.Rows(i).Item("NUMMER")).Trim = "9" Then
                            KAANZ_KA9.Text = Bez
                        End If
                    End With
                Next i
            End With
        Catch ex As Exception
            ' The exception and a stack trace with file information are handed to Fehlermeldung;
            ' the instance is not kept, and the method returns without rethrowing.
            Dim st As New StackTrace(True)
            Dim neu As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            ' The Finally block runs on a normal end, on the early return for zero rows, and after
            ' the Catch, so the command is disposed on all three paths.
            cmd.Dispose()
            cmd = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Loads the same group "A" rows as L_HOLE_KOA and binds them to the KAANZ pick grid, but only
    ''' while the tsm_KAANZ menu item is checked. The query and parameter order must match
    ''' L_HOLE_KOA, since both write the same shared table.
    ''' </summary>
    Private Sub L_HOLE_KZ()
        Dim cmd As New System.Data.Odbc.OdbcCommand

        cmd.Parameters.Clear()

        ' Returning here skips the query entirely, so KAANZ and dtKABKOA stay unchanged while the
        ' pick list is switched off.
        If Not tsm_KAANZ.Checked Then
            Exit Sub
        End If

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            cmd.CommandType = CommandType.Text
            BAR_Global.daKABKOA.SelectCommand = cmd

            BAR_Global.dtKABKOA = New DataTable
            BAR_Global.dtKABKOA.Clear()

            BAR_Global.daKABKOA.Fill(BAR_Global.dtKABKOA)

            ' On zero rows KAANZ stays bound to its previous table, even though
            ' BAR_Global.dtKABKOA already points to the new empty one.
            If BAR_Global.dtKABKOA.Rows.Count = 0 Then
                Exit Sub
            End If

            ' Rebinding to the new table raises KAANZ_InitializeLayout, which rebuilds the column
            ' setup and the row count shown in the NUMMER header.
            KAANZ.DataSource = Nothing
            KAANZ.DataSource = BAR_Global.dtKABKOA
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim neu As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            cmd.Dispose()
            cmd = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Expanding a row raises NichtsMachen, so the next ClickCell on KAANZ does nothing but clear
    ''' the flag.
    ''' </summary>
    Private Sub KAANZ_AfterRowExpanded(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles KAANZ.AfterRowExpanded
        NichtsMachen = True
    End Sub

    ''' <summary>
    ''' A collapse sets the same flag as an expand, so the click that follows it is likewise
    ''' ignored.
    ''' </summary>
    Private Sub KAANZ_AfterRowCollapsed(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles KAANZ.AfterRowCollapsed
        NichtsMachen = True
    End Sub

    ''' <summary>
    ''' Takes the active KAANZ row as the choice for the active EKEIN row, then prepares EKEIN for
    ''' entering the amount. The Enter branch of KAANZ_KeyDown repeats these steps, so the two
    ''' copies must be kept in step.
    ''' </summary>
    Private Sub KAANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles KAANZ.ClickCell
        ' The flag is used up here, so only one click after an expand or collapse is swallowed,
        ' however many expands came before it; the click after that proceeds.
        If NichtsMachen = True Then
            NichtsMachen = False
            Exit Sub
        End If

        EKEIN.ActiveRow.Cells("KA_").Value = GLModule.iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value).Trim
        L_PRUEF_KA(GLModule.iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value).Trim)

        ' A negative DollarStatus after L_PRUEF_KA stops the pick: EKEIN's active cell is set to
        ' "2" and no STD/KOS setup happens, although KA_ already holds the new number.
        If DollarStatus < 0 Then
            EKEIN.ActiveCell.Value = "2"
            Exit Sub
        End If

        Dim Art As String
        Dim ML, ZFAK, BFAK, EPreis As Decimal

        ' These values come from the first row of BAR_Global.dtKABKOA as it stands once L_PRUEF_KA
        ' has returned, whichever KAANZ row was clicked.
        Art = GLModule.iBSStr(BAR_Global.dtKABKOA.Rows(0).Item("ART")).Trim
        ML = GLModule.iBSDec(BAR_Global.dtKABKOA.Rows(0).Item("ML"))
        ZFAK = GLModule.iBSDec(BAR_Global.dtKABKOA.Rows(0).Item("ZFAK"))
        BFAK = GLModule.iBSDec(BAR_Global.dtKABKOA.Rows(0).Item("BFAK"))
        EPreis = ML * BFAK

        ' The price is ML times BFAK, rounded to two decimals with midpoints away from zero. ML
        ' 10.00 and BFAK 1.2345 give 12.345, which is stored as 12.35; banker's rounding would
        ' give 12.34.
        EPreis = Math.Round(EPreis, 2, MidpointRounding.AwayFromZero)

        ' KeineEvents stays True across every cell value and activation change below, and is reset
        ' only once the whole block is done.
        KeineEvents = True

        ' Focus moves to EKEIN before a cell is activated, so the edit mode entered below lands in
        ' that grid.
        EKEIN.Focus()

        ' Art "S" makes STD the input cell and shows the computed price in ZFA as currency in the
        ' current culture. Any other Art makes KOS the input cell and shows the raw BFAK instead.
        ' The unused cell is locked and blanked, so only one of STD or KOS can carry a value.
        If Art = "S" Then
            EKEIN.ActiveRow.Cells("ZFA").Value = EPreis.ToString("c")
            EKEIN.ActiveRow.Cells("STD").Activation = Activation.AllowEdit
            EKEIN.ActiveRow.Cells("KOS").Activation = Activation.NoEdit
            EKEIN.ActiveRow.Cells("KOS").Value = ""

            EKEIN.ActiveRow.Cells("STD").Activated = True

            EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
        Else
            ' The format "#.######" drops trailing zeros and the leading zero: BFAK 1.125000 shows
            ' as 1.125 and 0.5 as .5, using the culture's decimal separator.
            EKEIN.ActiveRow.Cells("ZFA").Value = BFAK.ToString("#.######")
            EKEIN.ActiveRow.Cells("KOS").Activation = Activation.AllowEdit
            EKEIN.ActiveRow.Cells("STD").Activation = Activation.NoEdit
            EKEIN.ActiveRow.Cells("STD").Value = ""

            EKEIN.ActiveRow.Cells("KOS").Activated = True

            EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
        End If

        KeineEvents = False
    End Sub

    ''' <summary>
    ''' Up, Down, PageUp and PageDown move KAANZ's active row and are marked handled, so the grid
    ''' does not also process them. Left, Right, Home and End return unhandled and fall through to
    ''' the grid's default behaviour.
    ''' </summary>
    Private Sub KAANZ_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KAANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KAANZ.PerformAction(UltraWinGrid.UltraGridAction.AboveRow)
                e.Handled = True
                Exit Sub
            Case Keys.Down
                KAANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowRow, True, True)
                e.Handled = True
                Exit Sub
            Case Keys.Right
                Exit Sub
            Case Keys.Left
                Exit Sub
            Case Keys.PageDown
                KAANZ.PerformAction(UltraWinGrid.UltraGridAction.PageDownRow)
                e.Handled = True
                Exit Sub
            Case Keys.PageUp
                KAANZ.PerformAction(UltraWinGrid.UltraGridAction.PageUpRow)
                e.Handled = True
                Exit Sub
            ' Enter commits the active KAANZ row just as KAANZ_ClickCell does, but without the
            ' NichtsMachen check and without marking the key handled.
            Case Keys.Enter

                EKEIN.ActiveRow.Cells("KA_").Value = GLModule.iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value).Trim
                L_PRUEF_KA(GLModule.iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value).Trim)

                If DollarStatus < 0 Then
                    EKEIN.ActiveCell.Value = "2"
                    Exit Sub
                End If

                Dim Art As String
                Dim ML, ZFAK, BFAK, EPreis As Decimal

                Art = GLModule.iBSStr(BAR_Global.dtKABKOA.Rows(0).Item("ART")).Trim
                ML = GLModule.iBSDec(BAR_Global.dtKABKOA.Rows(0).Item("ML"))
                ZFAK = GLModule.iBSDec(BAR_Global.dtKABKOA.Rows(0).Item("ZFAK"))
                BFAK = GLModule.iBSDec(BAR_Global.dtKABKOA.Rows(0).Item("BFAK"))
                ' The price is worked out the same way as on the click path: ML 8.00 and BFAK 1.5
                ' give 12.00.
                EPreis = ML * BFAK

                EPreis = Math.Round(EPreis, 2, MidpointRounding.AwayFromZero)

                KeineEvents = True

                EKEIN.Focus()

                If Art = "S" Then
                    EKEIN.ActiveRow.Cells("ZFA").Value = EPreis.ToString("c")
                    EKEIN.ActiveRow.Cells("STD").Activation = Activation.AllowEdit
                    EKEIN.ActiveRow.Cells("KOS").Activation = Activation.NoEdit
                    EKEIN.ActiveRow.Cells("KOS").Value = ""

                    EKEIN.ActiveRow.Cells("STD").Activated = True

                    EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
                Else
                    EKEIN.ActiveRow.Cells("ZFA").Value = BFAK.ToString("#.######")
                    EKEIN.ActiveRow.Cells("KOS").Activation = Activation.AllowEdit
                    EKEIN.ActiveRow.Cells("STD").Activation = Activation.NoEdit
                    EKEIN.ActiveRow.Cells("STD").Value = ""

                    EKEIN.ActiveRow.Cells("KOS").Activated = True

                    EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
                End If

                ' KeineEvents is cleared only at this path's normal end; the DollarStatus exit
                ' above returns before the flag was raised.
                KeineEvents = False
            Case Keys.End
                Exit Sub
            Case Keys.Home
                Exit Sub
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Shapes KAANZ each time it is bound: one band level, one group T1 with hidden headers that
    ''' holds every column, read-only cells, single-row selection by click, and six known columns
    ''' shown in a fixed order.
    ''' </summary>
    Private Sub KAANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KAANZ.InitializeLayout
        iBS_SetStatusText("Aufbereiten Kostenartenanzeige...")

        ' Repainting here makes the status text visible while the layout is being built.
        Refresh()

        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
            band = e.Layout.Bands(0)

            band.LevelCount = 1
            band.Groups.Clear()
            band.ClearGroupByColumns()
            band.GroupHeadersVisible = False

            band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True

            ' When tsm_GRID_FIX is checked, the widths set below are kept; otherwise all columns
            ' are stretched to fill the grid's width.
            If tsm_GRID_FIX.Checked = True Then
                e.Layout.AutoFitStyle = UltraWinGrid.AutoFitStyle.None
            Else
                e.Layout.AutoFitStyle = UltraWinGrid.AutoFitStyle.ResizeAllColumns
            End If
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            ' A limit of one selected row, together with click selecting the whole row, matches
            ' the pick handlers, which read only ActiveRow.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnFocusForSelection

            KAANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
            KAANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            KAANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

            KAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            KAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
            ' Every column is made read-only and put in group T1. Keys are compared in lower case,
            ' and any column that is not one of the six known keys is hidden and left out of the
            ' column chooser.
            For Each col In band.Columns
                col.CellActivation = Activation.NoEdit
                col.Group = band.Groups("T1")
                Select Case col.Key.ToLower
                    Case "nummer"
                        ' The header shows the row count of the shared table; for example, 12 rows
                        ' give "Nr. [12]".
                        col.Header.Caption = "Nr. [" & BAR_Global.dtKABKOA.Rows.Count & "]"
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        ' The fixed column colours apply only while zebra mode is off; with it on,
                        ' the active row is coloured after the loop instead.
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                        col.Level = 0
                    Case "bez"
                        col.Header.Caption = "Bezeichnung"
                        col.Width = 200
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                        col.Level = 0
                    Case "ml"
                        col.Header.Caption = "ML €"
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.Format = "N2"
                        col.MaskInput = "-nnn.nn"

                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                        col.Level = 0
                    Case "bfak"
                        col.Header.Caption = "Zuschl."
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.Format = "N6"
                        col.MaskInput = "-nnn.nnnnnn"

                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                        col.Level = 0
                    Case "ka_sum"
                        col.Header.Caption = "HKA"
                        col.Width = 20
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                        col.Level = 0
                    Case "kaart"
                        col.Header.Caption = "Art"
                        col.Width = 20
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        ' Art is the only one of the six columns that allows row filtering.
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

                        col.Level = 0
                    Case Else
                        col.Hidden = True
                        col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next

            ' These lookups require all six columns to exist in the bound table. A missing one
            ' throws, the Catch reports it, and the method returns before the active-row colours,
            ' the saved layout, translation and clearing the status text.
            Dim vpos As Int32 = 0
            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = vpos
            vpos += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = vpos
            vpos += 1
            e.Layout.Bands(0).Columns("ML").Header.VisiblePosition = vpos
            vpos += 1
            e.Layout.Bands(0).Columns("BFAK").Header.VisiblePosition = vpos
            vpos += 1
            e.Layout.Bands(0).Columns("KA_SUM").Header.VisiblePosition = vpos
            vpos += 1
            e.Layout.Bands(0).Columns("KAART").Header.VisiblePosition = vpos
            vpos += 1
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim neu As New Fehlermeldung(st, ex)
            Exit Sub
        End Try

        ' With zebra mode on, every band takes the shared active-row colours from BAR_Global.
        If ZEBRA_EIN = True Then
            Try
                Dim vband As UltraWinGrid.UltraGridBand

                For Each vband In KAANZ.DisplayLayout.Bands
                    With vband.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim neu As New Fehlermeldung(st, ex)
                Exit Sub
            End Try
        End If

        ' The saved layout is loaded after all the settings above, so whatever it applies takes
        ' precedence over them.
        If KAANZ.iBSLayoutVerwalten = True Then
            KAANZ.iBSLayoutLaden()
        End If

        ' Translation runs last, after the saved layout, on the captions as they stand at that
        ' point.
        iBSTranslate.iBSTranslateGrid(KAANZ)

        ' Clearing the status text marks the end; an early return from either Catch leaves
        ' "Aufbereiten Kostenartenanzeige..." on display.
        iBS_SetStatusText("")
        Refresh()
    End Sub

End Class
