' Two grids on a form are set up here: LOANZ lists positions with number, name, unit and hours,
' and MAANZ lists catalogue materials with number, name, unit and unit price. L_HOLE_MA reads the
' materials for the company MA_FIRMA and catalogue uk_ma from KASMAT into a string-only DataTable
' and binds it to MAANZ. Binding that table is what brings MAANZ_InitializeLayout into play, and
' that handler looks up the table's column keys by name. Clicking a material row copies its number
' into MA_GRU and its price into MA_EP. Activating a cell copies only the number.
Option Explicit On

Imports Infragistics
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports GL
Imports GL.GLModule
Imports GL.iBSTranslate

Partial Friend Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Grid setup runs in a fixed order: the colour scheme, then one group holding every column,
    ''' then captions and widths for the four known keys, then their visible order, then active-row
    ''' colours, and last the saved layout and translation.
    ''' </summary>
    Private Sub LOANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles LOANZ.InitializeLayout
        'Grideinstellungen für Positionsauflistung
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(LOANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            With LOANZ.DisplayLayout.Override
                .BorderStyleCell = UIElementBorderStyle.Dotted
                .BorderStyleRow = UIElementBorderStyle.Dotted
                .CellAppearance.TextVAlign = VAlign.Middle
            End With
        End If

        ' A failure anywhere in this block is reported and ends the handler, so the active-row
        ' colours, the saved layout and the translation below are then skipped.
        Try
            ' Groups and group-by columns are cleared before "T1" is added, so a repeated layout
            ' pass starts with no groups. The single level and the hidden group header make the
            ' grid show as a plain column list.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                'neu aufgenommen!
                .ClearGroupByColumns()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With

            With e.Layout
                .GroupByBox.Hidden = True
                .AutoFitStyle = AutoFitStyle.ExtendLastColumn 'iBS-Spaltenbreite verwalten
                .EmptyRowSettings.ShowEmptyRows = True
                ' A click selects the whole row, and MaxSelectedRows limits the selection to one
                ' row at a time.
                .Override.CellClickAction = CellClickAction.RowSelect
                .Override.RowSelectors = DefaultableBoolean.True
                .Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowNumber
                .Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                .Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
                .Override.RowSelectorAppearance.BackColor = Color.Silver
                .Override.MaxSelectedRows = 1
                .Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnActivate
                LOANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
                LOANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                LOANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
                LOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                LOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            End With

            Dim col As UltraGridColumn
            For Each col In e.Layout.Bands(0).Columns
                With col
                    ' Every column, hidden or not, can be activated but not edited, and each one
                    ' is placed into group "T1".
                    .CellActivation = Activation.ActivateOnly
                    .Group = e.Layout.Bands(0).Groups("T1")

                    ' The key is lowercased, so the match ignores case. Any column other than the
                    ' four named below is hidden.
                    Select Case col.Key.ToLower
                        Case Is = "lnr"           'Positionsnummer
                            col.Header.Caption = "Nummer"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False
                            ' This override only applies without zebra colouring, and then it
                            ' replaces the OZANZ cell colours set just above.
                            If ZEBRA_EIN = False Then 'Werte für unterschiedliche Positionsfarbenanordnung übernehmen
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                        Case Is = "bez"           'Bezeichnung
                            col.Header.Caption = "Bezeichnung"
                            col.Width = 190
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.Level = 0
                            If ZEBRA_EIN = False Then 'Werte für unterschiedliche Positionsfarbenanordnung übernehmen
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                        Case Is = "me_"           'Maßeinheit
                            col.Header.Caption = "ME"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.Level = 0
                            If ZEBRA_EIN = False Then 'Werte für unterschiedliche Positionsfarbenanordnung übernehmen
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                        Case Is = "std"           'Stunden
                            col.Header.Caption = "Std h"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = HAlign.Right
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Right
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            If ZEBRA_EIN = False Then 'Werte für unterschiedliche Positionsfarbenanordnung übernehmen
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                        ' The hidden columns stay in the band's data, so other code can still read
                        ' them from the row.
                        Case Else
                            col.Hidden = True
                    End Select
                End With
            Next

            ' Visible positions run 0 to 3 in the order LNR, BEZ, ME_, STD. If any of these keys
            ' is missing from the bound data, the lookup throws and the Catch below ends the
            ' handler.
            Dim nummer As Integer

            nummer = 0
            e.Layout.Bands(0).Columns("LNR").Header.VisiblePosition = nummer : nummer += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = nummer : nummer += 1
            e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = nummer : nummer += 1
            e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = nummer : nummer += 1

        Catch ex As Exception
            ' The error goes to Fehlermeldung together with the current stack trace. The handler
            ' then returns without the remaining setup steps.
            Dim neu As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        End Try

        ' Every band gets the same active-row colours, not just band 0.
        Try
            Dim band As UltraGridBand
            For Each band In LOANZ.DisplayLayout.Bands
                With band.Override
                    'Aktiven Datensatz übernehmen.
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next band
        Catch ex As Exception
            Dim neu As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        End Try

        ' The saved layout is loaded only after the defaults are in place, so whatever it restores
        ' is applied on top of them. Translation runs last, after the captions have been set.
        If Me.LOANZ.iBSLayoutVerwalten Then
            Me.LOANZ.iBSLayoutLaden()
        End If
        iBSTranslateGrid(LOANZ)
    End Sub

    ''' <summary>
    ''' Reads the materials of one catalogue and fills MAANZ with them. It shows a status text first
    ''' and advances UPB once per row. The discounted unit price is turned into display text here.
    ''' </summary>
    Private Sub L_HOLE_MA()

        MyBase.iBS_SetStatusText("Einlesen Material aktiv...")
        ' The form is refreshed so the status text is painted before the query blocks the UI
        ' thread.
        Me.Refresh()

        'KASMAT lesen
        Dim cmdKASMAT As New Odbc.OdbcCommand
        cmdKASMAT.Parameters.Clear()
        Try
            cmdKASMAT.Connection = cnnPGMKAIBS
            ' ODBC binds the "?" markers by position, not by name, so the three Parameters.Add
            ' calls must stay in the order FIRMA, KATALOG, NUMMER.
            cmdKASMAT.CommandText = "SELECT * FROM KASMAT " & _
                                          "WHERE FIRMA = ? " & _
                                            "AND KATALOG = ? " & _
                                            "AND NUMMER > ? " & _
                                    "ORDER BY NUMMER"
            cmdKASMAT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            cmdKASMAT.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
            ' NUMMER is sent as the text "0", so the ">" test compares it against the column as
            ' character data. The rows come back sorted by NUMMER.
            cmdKASMAT.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            cmdKASMAT.CommandType = CommandType.Text
            daKASMAT.SelectCommand = cmdKASMAT
            ' A new table on each call means rows from an earlier load don't pile up in dtKASMAT.
            dtKASMAT = New DataTable
            dtKASMAT.Clear()
            daKASMAT.Fill(dtKASMAT)
            ' With no rows, MAANZ is hidden and the method returns. The Finally block still
            ' disposes the command, and MAANZ keeps whatever DataSource it had before.
            If dtKASMAT.Rows.Count = 0 Then
                Me.MAANZ.Hide()
                Exit Sub
            End If

            'Für Material eine neue temp. Tabelle einrichten
            Dim dtMAANZ As DataTable
            ' All four columns are strings, so EP_ holds the formatted price text rather than a
            ' number.
            dtMAANZ = New DataTable
            With dtMAANZ
                .Columns.Add("MNR", GetType(String))
                .Columns.Add("BEZ", GetType(String))
                .Columns.Add("EP_", GetType(String))
                .Columns.Add("ME_", GetType(String))
            End With

            Dim nr As Integer = 0
            Dim lnr, bez, ep_, me_ As String
            For i = 0 To dtKASMAT.Rows.Count - 1
                ' UPB is advanced one step per material row, before that row is processed.
                Me.UPB.PerformStep()
                Dim dr As DataRow
                dr = dtKASMAT.Rows(i)
                Dim anz As Integer = dtKASMAT.Rows.Count
                ' Bei Material lnr = Artikelnummer
                lnr = iBSStr(dtKASMAT.Rows(i)("NUMMER")).Trim
                bez = iBSStr(dtKASMAT.Rows(i)("KBEZ")).Trim
                me_ = iBSStr(dtKASMAT.Rows(i)("ME")).Trim
                ' The price starts as KPREIS, with grouping and two decimals. An amount discount
                ' RAB_DM then lowers it: for example, KPREIS 20 and RAB_DM 2 give 18.00, shown
                ' with the current culture's separators.
                ep_ = iBSDec(dtKASMAT.Rows(i)("KPREIS")).ToString("###,###,##0.00")
                If iBSDec(dtKASMAT.Rows(i)("RAB_DM")) <> 0 Then
                    ep_ = (iBSDec(dtKASMAT.Rows(i)("KPREIS")) - iBSDec(dtKASMAT.Rows(i)("RAB_DM"))).ToString("###,###,##0.00")
                End If
                ' A percentage discount replaces any amount discount, and both are taken from
                ' KPREIS alone, as for the price taken into the device (L_ANZ). Example: KPREIS
                ' 20, RAB_DM 2, RAB_PRO 15 gives 20 - 20 * 15 / 100 = 17,00, not 18. The result
                ' uses the same format string as above.
                If iBSDec(dtKASMAT.Rows(i)("RAB_PRO")) <> 0 Then
                    ep_ = Math.Round(iBSDec(dtKASMAT.Rows(i)("KPREIS")) - ((iBSDec(dtKASMAT.Rows(i)("KPREIS")) * iBSDec(dtKASMAT.Rows(i)("RAB_PRO"))) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                End If
                ' The zero text is formatted in the current culture. A price of zero then shows
                ' as an empty cell.
                If ep_ = 0D.ToString("###,###,##0.00") Then
                    ep_ = ""
                End If
                ' Values are added by position, so they must follow the column order MNR, BEZ,
                ' EP_, ME_ and not the order in which the variables are declared.
                dtMAANZ.Rows.Add(lnr, bez, ep_, me_)
            Next

            'DataSource zuweisen
            Me.MAANZ.DataSource = dtMAANZ

        Catch ex As Exception
            ' On an error the message is shown and MAANZ keeps its previous DataSource. Rows
            ' already built in dtMAANZ are then never shown.
            Dim neu As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            ' Finally runs on every path, including the early Exit Sub for an empty result, so the
            ' command is disposed each time.
            If Not cmdKASMAT Is Nothing Then cmdKASMAT.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Any cell activation, including by keyboard, copies only the material number into MA_GRU.
    ''' MA_EP is left unchanged here.
    ''' </summary>
    Private Sub MAANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MAANZ.AfterCellActivate
        If Me.MAANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If
        Me.MA_GRU.Value = iBSStr(Me.MAANZ.ActiveRow.Cells("MNR").Value).Trim
    End Sub

    ''' <summary>
    ''' A mouse click also sets MA_EP by turning the EP_ display text back into a decimal through
    ''' iBSDec. That text is culture-formatted with group separators, and it is empty when the price
    ''' is zero.
    ''' </summary>
    Private Sub MAANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles MAANZ.ClickCell
        If Me.MAANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If
        Me.MA_GRU.Value = iBSStr(Me.MAANZ.ActiveRow.Cells("MNR").Value).Trim
        Me.MA_EP.Value = iBSDec(Me.MAANZ.ActiveRow.Cells("EP_").Value)
    End Sub

    ''' <summary>
    ''' This handler repeats the LOANZ setup for the material grid. The difference is the fourth
    ''' visible column, which is the unit price EP_ instead of hours.
    ''' </summary>
    Private Sub MAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles MAANZ.InitializeLayout
        'Grideinstellungen für Positionsauflistung
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(MAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            With Me.MAANZ.DisplayLayout.Override
                .BorderStyleCell = UIElementBorderStyle.Dotted
                .BorderStyleRow = UIElementBorderStyle.Dotted
                .CellAppearance.TextVAlign = VAlign.Middle
            End With
        End If

        Try
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                'neu aufgenommen!
                .ClearGroupByColumns()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With

            With e.Layout
                .GroupByBox.Hidden = True
                .AutoFitStyle = AutoFitStyle.ExtendLastColumn 'iBS-Spaltenbreite verwalten
                .EmptyRowSettings.ShowEmptyRows = True
                .Override.CellClickAction = CellClickAction.RowSelect
                .Override.RowSelectors = DefaultableBoolean.True
                .Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowNumber
                .Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                .Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
                .Override.RowSelectorAppearance.BackColor = Color.Silver
                .Override.MaxSelectedRows = 1
                .Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnActivate
                MAANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
                MAANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                MAANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
                MAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                MAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            End With

            Dim col As UltraGridColumn
            For Each col In e.Layout.Bands(0).Columns
                With col
                    .CellActivation = Activation.ActivateOnly
                    .Group = e.Layout.Bands(0).Groups("T1")

                    ' Matching ignores case. MNR, BEZ, ME_ and EP_ stay visible, and any other
                    ' column is hidden.
                    Select Case col.Key.ToLower
                        Case Is = "mnr"           'Positionsnummer
                            col.Header.Caption = "Nummer"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False
                            If ZEBRA_EIN = False Then 'Werte für unterschiedliche Positionsfarbenanordnung übernehmen
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                        Case Is = "bez"           'Bezeichnung
                            col.Header.Caption = "Bezeichnung"
                            col.Width = 190
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.Level = 0
                            If ZEBRA_EIN = False Then 'Werte für unterschiedliche Positionsfarbenanordnung übernehmen
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                        Case Is = "me_"           'Maßeinheit
                            col.Header.Caption = "ME"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.Level = 0
                            If ZEBRA_EIN = False Then 'Werte für unterschiedliche Positionsfarbenanordnung übernehmen
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                        ' The price text is right-aligned like the hours column in LOANZ. Empty
                        ' cells stand for a zero price.
                        Case Is = "ep_"           'Einzelpreis €
                            col.Header.Caption = "EP €"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = HAlign.Right
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Right
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            If ZEBRA_EIN = False Then 'Werte für unterschiedliche Positionsfarbenanordnung übernehmen
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                        Case Else
                            col.Hidden = True
                    End Select
                End With
            Next

            ' Visible positions run 0 to 3 in the order MNR, BEZ, ME_, EP_. A missing key throws,
            ' and the Catch below then ends the handler early.
            Dim nummer As Integer

            nummer = 0
            e.Layout.Bands(0).Columns("MNR").Header.VisiblePosition = nummer : nummer += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = nummer : nummer += 1
            e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = nummer : nummer += 1
            e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = nummer : nummer += 1

        Catch ex As Exception
            Dim neu As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        End Try

        Try
            Dim band As UltraGridBand
            ' The active-row colours are set for every band of MAANZ, just as for LOANZ.
            For Each band In MAANZ.DisplayLayout.Bands
                With band.Override
                    'Aktiven Datensatz übernehmen.
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next band
        Catch ex As Exception
            Dim neu As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        End Try

        ' As with LOANZ, the saved layout comes after the defaults and translation comes last. The
        ' error paths above return before either step runs.
        If Me.MAANZ.iBSLayoutVerwalten Then
            Me.MAANZ.iBSLayoutLaden()
        End If
        iBSTranslateGrid(MAANZ)
    End Sub

End Class
