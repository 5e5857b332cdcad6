' Configures the KAANZ grid and resolves the project's file folder. The layout handler chooses
' zebra or plain colours by ZEBRA_EIN, puts every column into one group "T1" on a single level and
' allows one selected row. Only NUMMER, KBEZ, BGA and BGN are shown; every other column is hidden.
' It then sets active-row colours, loads a saved layout and translates the grid. L_HOLE_BA builds
' BAUAKTE_PROJEKT from BAUAKTE, the BAUAKTE item in the first KABPRZ row for PR_FIRMA and
' PROJEKT_NR, and BAUAKTE_PR. Errors in either method are handed to a new GL.Fehlermeldung with a
' StackTrace, and the method then ends.
Partial Class KABNO220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub KAANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KAANZ.InitializeLayout

        ' In zebra mode the colours come from iBSuGrid_InitFarben with the POANZ colour pairs, and
        ' the per-column TLANZ colours below are skipped. In plain mode cells get solid borders
        ' and vertically centred text instead.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(KAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            KAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
            band = e.Layout.Bands(0)

            ' A level count of 1, one hidden group header and Level = 0 on each shown column keep
            ' all columns on a single row under group T1.
            band.LevelCount = 1
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' Only one row can be selected at a time.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always
            e.Layout.Override.ActiveCellBorderThickness = BAR.BAR_Global.ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = System.Drawing.Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = System.Drawing.Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = System.Drawing.Color.Blue

            KAANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
            KAANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR.BAR_Global.ActiveCellBorderThickness
            KAANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            KAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            KAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Dim CU As Infragistics.Win.UltraWinGrid.UltraGridColumn

            ' Every column starts as NoEdit and joins group T1. Only the four known keys override
            ' this afterwards. Keys are lower-cased first, so "NUMMER" and "nummer" both match.
            For Each CU In band.Columns
                CU.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                CU.Group = band.Groups("T1")

                Select Case CU.Key.ToLower()
                    Case "nummer"
                        CU.Header.Caption = "KA"
                        CU.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CU.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        CU.Header.Appearance.BackColor = HeaderFarbe
                        CU.Width = 15
                        ' NUMMER and KBEZ can be edited but have TabStop = False. Among the
                        ' visible columns, only BGN is reached by the Tab key.
                        CU.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        CU.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not ZEBRA_EIN Then
                            CU.CellAppearance.ForeColor = TLANZ_FARBE_V
                            CU.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        CU.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        CU.Level = 0
                        CU.TabStop = False

                    Case "kbez"
                        CU.Header.Caption = "Bezeichnung"
                        CU.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        CU.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        CU.Header.Appearance.BackColor = HeaderFarbe
                        CU.Width = 50
                        CU.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        CU.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not ZEBRA_EIN Then
                            CU.CellAppearance.ForeColor = TLANZ_FARBE_V
                            CU.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        CU.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        CU.Level = 0
                        CU.TabStop = False

                    ' BGA shows the old factor and stays read-only, while BGN takes the new one.
                    ' Both use the same number display.
                    Case "bga"
                        CU.Header.Caption = "BGK [Alt]"
                        CU.Header.ToolTipText = "Alter BGL Faktor dieser Kostenart"
                        CU.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        CU.Header.Appearance.BackColor = HeaderFarbe
                        CU.Width = 30
                        CU.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        CU.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ' N6 shows six decimals, so 1.5 appears as 1.500000. The mask nn.nnnnnn
                        ' accepts up to two digits before the separator and six after it.
                        CU.Format = "N6"
                        CU.MaskInput = "nn.nnnnnn"

                        If Not ZEBRA_EIN Then
                            CU.CellAppearance.ForeColor = TLANZ_FARBE_V
                            CU.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        CU.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        CU.Level = 0
                        CU.TabStop = False

                    Case "bgn"
                        CU.Header.Caption = "BGK [Neu]"
                        CU.Header.ToolTipText = "Neuer BGL Faktor dieser Kostenart"
                        CU.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        CU.Header.Appearance.BackColor = HeaderFarbe
                        CU.Width = 30
                        CU.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        CU.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        CU.Format = "N6"
                        CU.MaskInput = "nn.nnnnnn"
                        If Not ZEBRA_EIN Then
                            CU.CellAppearance.ForeColor = TLANZ_FARBE_V
                            CU.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        CU.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        CU.Level = 0
                        CU.TabStop = True

                    ' Columns not listed above are hidden and also excluded from the column
                    ' chooser, so the user cannot bring them back through the chooser.
                    Case Else
                        CU.Hidden = True
                        CU.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True


                End Select
            Next CU

            ' ISP counts up, giving the visible positions 0 to 3 in the order NUMMER, KBEZ, BGA,
            ' BGN. This fixes the order no matter how the columns come from the data source.
            Dim ISP As Int32 = 0

            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = ISP
            ISP += 1
            e.Layout.Bands(0).Columns("KBEZ").Header.VisiblePosition = ISP
            ISP += 1
            e.Layout.Bands(0).Columns("BGA").Header.VisiblePosition = ISP
            ISP += 1
            e.Layout.Bands(0).Columns("BGN").Header.VisiblePosition = ISP
            ISP += 1

        Catch ex As Exception
            ' Any exception in the setup block ends the handler here. The active-row colours, the
            ' Azure active cell, the layout loading and the translation below are then all
            ' skipped.
            Dim st As StackTrace = New StackTrace()
            Dim FMsg As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex)
            Exit Sub
        End Try

        ' The active-row colours are applied to every band, but only in zebra mode.
        If ZEBRA_EIN Then
            Try
                For Each aband As Infragistics.Win.UltraWinGrid.UltraGridBand In KAANZ.DisplayLayout.Bands
                    With aband.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As StackTrace = New StackTrace()
                Dim FMsg As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex)
                Exit Sub
            End Try
        End If
        ' The Azure background for the active cell is set in both colour modes, after the zebra
        ' block.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure

        ' The saved layout is loaded last, after all the defaults above, and only when
        ' iBSLayoutVerwalten is set.
        If KAANZ.iBSLayoutVerwalten Then KAANZ.iBSLayoutLaden()

        GL.iBSTranslate.iBSTranslateGrid(DirectCast(KAANZ, Infragistics.Win.UltraWinGrid.UltraGrid))
    End Sub
    ''' <summary>
    ''' Reads the folder name stored for the current project and joins it to BAUAKTE, with
    ''' BAUAKTE_PR as an optional subfolder.
    ''' </summary>
    Private Sub L_HOLE_BA()
        ' With an empty BAUAKTE the method leaves at once, and BAUAKTE_PROJEKT keeps its earlier
        ' value.
        If BAUAKTE = "" Then Exit Sub

        ' It is cleared before the query, so every later early exit or error leaves
        ' BAUAKTE_PROJEKT empty.
        BAUAKTE_PROJEKT = ""

        Dim BA As String = ""

        Dim mySelCmd As New Odbc.OdbcCommand
        mySelCmd.Parameters.Clear()

        Try
            mySelCmd.Connection = cnnPGMKAIBS

            ' ODBC binds the ? placeholders by position. The FIRMA parameter must therefore be
            ' added before PROJEKT.
            mySelCmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            mySelCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            mySelCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            mySelCmd.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = mySelCmd

            ' A fresh table is used on each call, so rows from an earlier project do not stay in
            ' dtKABPRZ.
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            If dtKABPRZ.Rows.Count = 0 Then Exit Sub

            ' Only the first matching row is used. The BAUAKTE item is taken out of its DATEN
            ' text.
            BA = GL.GLModule.iBSStr(GL.UFModule.GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "BAUAKTE"))

            ' A value shorter than four characters counts as no folder. For example, "123" exits
            ' and leaves BAUAKTE_PROJEKT empty.
            If BA.Length < 4 Then Exit Sub

            ' For example, BAUAKTE "Akten" with BA "4711" gives "Akten\4711" when BAUAKTE_PR is
            ' blank, and "Akten\4711\Plan" when BAUAKTE_PR is "Plan".
            If GL.GLModule.iBSStr(BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAUAKTE & "\" & BA
            Else
                BAUAKTE_PROJEKT = BAUAKTE & "\" & BA & "\" & BAUAKTE_PR
            End If
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim FMsg1 As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
            ' The Finally block runs on every path, including the early Exit Sub calls inside the
            ' Try. The command is therefore always disposed.
            If Not mySelCmd Is Nothing Then mySelCmd.Dispose()
        End Try

    End Sub

End Class
