' Sets up two read-only Infragistics grids on the form and fills one of them. KAANZ shows number,
' description and sum columns. PAANZ shows the position types of the current project, which
' L_HOLE_PA reads over ODBC from KABPOA and copies into a string table named PA. Both
' InitializeLayout handlers run the same steps in the same order: base colours chosen by
' ZEBRA_EIN, one band with a single hidden group, column setup by lower-cased key with every other
' column hidden, a fixed visible order, then active-row colours, the saved user layout,
' translation and Show. The PA column names built in L_HOLE_PA must match the Case keys and
' Columns lookups in PAANZ_InitializeLayout, or the column is hidden as unknown.
Option Strict Off
Option Explicit On

Imports GL
Imports GL.GLModule
Imports GL.UFModule

Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when KAANZ gets a data source and lays out band 0 only. Any exception in the main block
    ''' ends the handler early, so the later steps such as translation and Show are skipped.
    ''' </summary>
    Private Sub KAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KAANZ.InitializeLayout
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim iGruppen, iSpalten, ipos, iTmpVisPos As Integer
        Dim eingefügt As Boolean
        Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim myenum As Infragistics.Win.UltraWinGrid.ColumnEnumerator

        Me.iBS_SetStatusText("Aufbereiten Projektkostenartenanzeige...")
        ' Refresh paints the status text before the layout work starts; the text is cleared again
        ' at the end of the handler.
        Me.Refresh()

        'Farben des iBSuGrid setzen
        If ZEBRA_EIN Then
            ' With ZEBRA_EIN on, iBSuGrid_InitFarben does the colouring with the POANZ colour set.
            ' Otherwise the grid gets solid cell borders here, and each known column gets the
            ' OZANZ colours in the Select Case below.
            Call iBSuGrid_InitFarben(KAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            KAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' One group, T1, with LevelCount 1 puts all visible columns on a single row. The group
            ' header is hidden, so users see only the column headers.
            band = e.Layout.Bands(0)
            With band
                iGruppen = 1
                .LevelCount = iGruppen
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

            End With
            e.Layout.GroupByBox.Hidden = True
            ' ResizeAllColumns stretches the columns to the grid width, so the widths set below
            ' act as proportions. For example, widths 50, 200 and 20 add up to 270, so Bezeichnung
            ' gets 200/270 of the available width.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True              'Leerzeilen anzeigen
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' Only one row can be selected at a time.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

            Me.KAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.KAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            iSpalten = 0

            'für alle Spalten...
            myenum = band.Columns.GetEnumerator()
            While myenum.MoveNext()
                column = myenum.Current
                With column
                    ' Cells in every column are disabled, so nothing in this grid can be activated
                    ' or edited.
                    .CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                    ' Every column is put into group T1, including the ones hidden below, because
                    ' in a grouped layout the grid places only columns that belong to a group.
                    .Group = band.Groups("T1")
                    eingefügt = False
                    ' The key is compared in lower case, so the match does not depend on how the
                    ' data source spells the column name. The VisiblePosition lookups after the
                    ' loop use the upper-case names.
                    Select Case .Key.ToLower
                        Case "nummer"
                            ' The caption of the number column is the row count of dtKABKOA rather
                            ' than a fixed text. The format "#####0" gives no separators, so 1234
                            ' rows show as "1234" and an empty table shows "0".
                            .Header.Caption = iBSInt(dtKABKOA.Rows.Count).ToString("#####0")
                            .Width = 50
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0

                        Case "kbez"
                            .Header.Caption = "Bezeichnung"
                            .Width = 200
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0

                        Case "ka_sum"
                            .Header.Caption = "HKA"
                            .Width = 20
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0

                        ' Any column not listed above is hidden and left out of the column
                        ' chooser, so users cannot show it again.
                        Case Else
                            .Hidden = True
                            .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select

                End With
            End While
            ' Visible positions are set after the loop in a fixed order: NUMMER at 0, KBEZ at 1,
            ' KA_SUM at 2.
            ipos = 0
            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("KBEZ").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("KA_SUM").Header.VisiblePosition = ipos
            ipos = ipos + 1

        Catch ex As Exception
            Dim st As New StackTrace()
            ' The exception is passed to Fehlermeldung together with the current stack trace, and
            ' then the handler returns.
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        End Try

        ' In zebra mode the active-row colours are set on every band of the grid, not just on band
        ' 0.
        If ZEBRA_EIN Then
            Try
                Dim myEnumerator As Infragistics.Win.UltraWinGrid.BandEnumerator
                myEnumerator = KAANZ.DisplayLayout.Bands.GetEnumerator()

                While myEnumerator.MoveNext()
                    Dim myBand As Infragistics.Win.UltraWinGrid.UltraGridBand
                    myBand = myEnumerator.Current
                    With myBand.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                End While

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex)
                Exit Sub
            End Try
        End If

        ' The stored user layout is loaded only when layout management is switched on. Because it
        ' loads after the hard-coded settings, whatever it sets replaces them.
        If (KAANZ.iBSLayoutVerwalten) Then
            KAANZ.iBSLayoutLaden()
        End If

        ' Translation runs once the layout is final. Then the grid is shown and the status text
        ' set at the start is cleared.
        GL.iBSTranslate.iBSTranslateGrid(KAANZ)
        KAANZ.Show()
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads the position types of the company PR_FIRMA and project PROJEKT_NR into dtKABPOA. It
    ''' then builds the display table PA from them and binds it to PAANZ.
    ''' </summary>
    Private Sub L_HOLE_PA()

        ' The grid is unbound first, so the previous rows are not shown while loading and the
        ' later assignment binds the new table.
        PAANZ.DataSource = Nothing

        Dim cmdPgm As New Odbc.OdbcCommand
        cmdPgm.Parameters.Clear()

        Try
            cmdPgm.Connection = cnnPGMKAIBS
            ' ODBC matches the ? placeholders by position, not by name, so the parameters must be
            ' added in the same order as in the SQL: FIRMA first, then PROJEKT.
            cmdPgm.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"
            cmdPgm.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdPgm.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdPgm.CommandType = CommandType.Text

            daKABPOA.SelectCommand = cmdPgm
            ' A new table is made on each call because Fill adds rows to an existing table instead
            ' of replacing them.
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)
            ' When the project has no position types, the user gets a message with one OK button
            ' built through the ASKText slots (T0 for the text, B0 for the button, the other slots
            ' empty). The form is then closed and the method leaves; the Finally block still
            ' disposes the command.
            If dtKABPOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In diesem Projekt existieren keine Positionsarten!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        Finally
            ' Finally disposes the command on every path, including the early Exit Sub above.
            cmdPgm?.Dispose()
        End Try

        ' All four columns are strings. Their names PNR, KUR, BEZ and NEP are the keys
        ' PAANZ_InitializeLayout looks for; any other name would be hidden there.
        Dim dtPA As New DataTable("PA")

        dtPA.Columns.Add("PNR", GetType(String))
        dtPA.Columns.Add("KUR", GetType(String))
        dtPA.Columns.Add("BEZ", GetType(String))
        dtPA.Columns.Add("NEP", GetType(String))

        For iAnz As Integer = 0 To dtKABPOA.Rows.Count - 1
            drPA = dtPA.NewRow
            drPA("PNR") = iBSStr(dtKABPOA.Rows(iAnz)("NUMMER")).Trim
            drPA("KUR") = iBSStr(dtKABPOA.Rows(iAnz)("KURZ")).Trim
            drPA("BEZ") = iBSStr(dtKABPOA.Rows(iAnz)("BEZEICHNUNG")).Trim
            ' The Typ text is chosen by priority: FIKTIV wins over NURTEXT, and NURTEXT wins over
            ' NEP. So a row with both FIKTIV and NEP true shows "Fiktiv", and a row with none of
            ' the three flags set keeps NEP as DBNull and shows an empty cell.
            If iBSBool(dtKABPOA.Rows(iAnz)("FIKTIV")) Then
                drPA("NEP") = "Fiktiv"
            ElseIf iBSBool(dtKABPOA.Rows(iAnz)("NURTEXT")) Then
                drPA("NEP") = "Text"
            ElseIf iBSBool(dtKABPOA.Rows(iAnz)("NEP")) Then
                drPA("NEP") = "***NEP"
            End If
            dtPA.Rows.Add(drPA)
        Next

        ' Binding the table is what triggers PAANZ_InitializeLayout, which then formats these four
        ' columns.
        PAANZ.DataSource = dtPA

    End Sub

    ''' <summary>
    ''' Same steps as KAANZ_InitializeLayout but for the four PA columns. It sets no status text, so
    ''' there is none to clear at the end.
    ''' </summary>
    Private Sub PAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PAANZ.InitializeLayout
        'Farben des iBSuGrid setzen
        If ZEBRA_EIN Then
            Call iBSuGrid_InitFarben(PAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            PAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            PAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            PAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
            Dim iGruppen, iSpalten, ipos, iTmpVisPos As Integer
            Dim eingefügt As Boolean
            Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
            Dim myenum As Infragistics.Win.UltraWinGrid.ColumnEnumerator

            ' Band 0 gets one hidden group, T1, with a single level, so all four columns sit side
            ' by side in one row.
            band = e.Layout.Bands(0)
            With band
                iGruppen = 1
                .LevelCount = iGruppen
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

            End With
            e.Layout.GroupByBox.Hidden = True
            ' The column widths act as proportions again: 30, 50, 180 and 50 add up to 310, so
            ' Bezeichnung takes 180/310 of the grid width.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True              'Leerzeilen anzeigen
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

            Me.PAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.PAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            iSpalten = 0

            'für alle Spalten...
            myenum = band.Columns.GetEnumerator()
            While myenum.MoveNext()
                column = myenum.Current
                With column
                    ' Every column is disabled, so the grid is display-only and rows can only be
                    ' selected.
                    .CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                    .Group = band.Groups("T1")
                    eingefügt = False
                    ' Keys are matched in lower case against the names given to the PA table in
                    ' L_HOLE_PA.
                    Select Case .Key.ToLower
                        Case "pnr"
                            .Header.Caption = "Nr"
                            .Width = 30
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0

                        Case "kur"
                            .Header.Caption = "Kürzel"
                            .Width = 50
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0

                        Case "bez"
                            .Header.Caption = "Bezeichnung"
                            .Width = 180
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0

                        Case "nep"
                            .Header.Caption = "Typ"
                            .Width = 50
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0

                        ' Columns other than the four PA columns are hidden and kept out of the
                        ' column chooser.
                        Case Else
                            .Hidden = True
                            .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select

                End With
            End While
            ' The fixed order is Nr, Kürzel, Bezeichnung, Typ; it is set after the loop, and the
            ' stored layout loaded later can replace it.
            ipos = 0
            e.Layout.Bands(0).Columns("PNR").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("KUR").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("NEP").Header.VisiblePosition = ipos
            ipos = ipos + 1

        Catch ex As Exception
            Dim st As New StackTrace()
            ' The error goes to Fehlermeldung, and the handler returns before the active-row
            ' colours, layout loading, translation and Show.
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        End Try

        ' In zebra mode the active-row colours are applied to every band of PAANZ.
        If ZEBRA_EIN Then
            Try
                Dim myEnumerator As Infragistics.Win.UltraWinGrid.BandEnumerator
                myEnumerator = PAANZ.DisplayLayout.Bands.GetEnumerator()

                While myEnumerator.MoveNext()
                    Dim myBand As Infragistics.Win.UltraWinGrid.UltraGridBand
                    myBand = myEnumerator.Current
                    With myBand.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                End While

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex)
                Exit Sub
            End Try
        End If

        ' The saved layout is applied only when layout management is switched on, after the
        ' defaults above so that its values take effect.
        If (PAANZ.iBSLayoutVerwalten) Then
            PAANZ.iBSLayoutLaden()
        End If

        ' Translation runs once the layout is complete, then the grid is made visible.
        GL.iBSTranslate.iBSTranslateGrid(PAANZ)
        PAANZ.Show()
    End Sub

End Class
