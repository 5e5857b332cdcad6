' Configures the layout of the OZANZ grid when the grid raises its InitializeLayout event, in one
' of two modes chosen by P_TRE. Tree mode hides column headers and shows only the "tx" column on
' band 0 and on as many child bands as the highest set level flag among G_OZST2 to G_OZST5 calls
' for. Position mode shows only the DROZ and KURZ columns in a single group, coloured either by
' zebra striping or by fixed colours. Status text followed by Me.Refresh brackets the work so
' progress is visible, and exceptions are reported through GL.Fehlermeldung instead of
' propagating. In both modes the grid is then passed to the translation routine and shown.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "PositionsZeileGrid"

    ''' <summary>
    ''' Runs each time OZANZ initializes its layout, for example when a data source is bound, so
    ''' every setting below is applied again from scratch on each rebind.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        ' True selects the tree display, False the flat position display in the Else branch.
        If P_TRE = True Then                      'Baumstruktur
            iBS_SetStatusText("Baumstruktur aufbereiten aktiv...")
            ' Repainting here lets the status text appear before the layout work runs on the UI
            ' thread.
            Me.Refresh()
            Try
                Dim XGrid As iBSuGrid = Nothing
                ' CType throws if the sender is not an iBSuGrid; the Catch below then reports it
                ' and the rest of the tree layout is skipped.
                XGrid = CType(sender, iBSuGrid)
                ' Band 0 is the root level of the tree; its headers are hidden so only the node
                ' text is visible.
                Dim xBand As UltraGridBand = XGrid.DisplayLayout.Bands(0)
                xBand.ColHeadersVisible = False
                xBand.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                xBand.Layout.Appearance.BackColor = OZANZ_FARBE_H

                ' Tree mode shows no empty filler rows, unlike position mode, which turns them on.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True   'Hinweis auf geänderte Zeile
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed       '3-D
                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

                ' This assignment replaces the XPThemed style set above, so the WindowsXPCommand
                ' header style is the one in effect.
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand      'Buttons bei Header
                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True                                                   'Spaltenheader-Groupierung ausblenden
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent                     'Keine Zellrahmen anzeigen
                ' The last border colour assignment wins, so row and cell borders take the
                ' background colour OZANZ_FARBE_H and blend into it.
                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H                         'Keine Zellrahmen anzeigen
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H                        'Keine Zellrahmen anzeigen
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
                ' Inset replaces the None set on the line before and is the border style in
                ' effect.
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Inset

                ' Together with SelectTypeRow Single, this keeps at most one row selected at a
                ' time.
                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.ByRow
                ' OZANZ is addressed directly rather than through e.Layout; both refer to the same
                ' layout while OZANZ is the sender.
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Every column is made editable, but only the column whose lowercased key is "tx"
                ' stays visible, so "TX" or "Tx" match as well; its caption is emptied because
                ' headers are hidden anyway.
                For Each xSpal As UltraGridColumn In xBand.Columns                         'Formatierungen
                    xSpal.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit              'Komplette Tabelle editierbar 
                    Select Case xSpal.Key.ToLower
                        Case "tx"
                            xSpal.Header.Caption = ""
                            xSpal.CellAppearance.TextHAlign = HAlign.Left
                            xSpal.Header.Appearance.TextHAlign = HAlign.Left                                  'Inhalte links positionieren
                            xSpal.Header.Appearance.BackColor = HeaderFarbe
                            xSpal.CellAppearance.ForeColor = OZANZ_FARBE_V
                            xSpal.CellAppearance.BackColor = OZANZ_FARBE_H
                            xSpal.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True         'Filterbar
                        Case Else
                            xSpal.Hidden = True
                    End Select
                Next

                ' The level flags are checked from highest to lowest, so only the first positive
                ' one counts; for example, G_OZST4 = 1 and G_OZST3 = 1 styles bands 1 to 3 through
                ' the G_OZST4 branch. Level 5 only shows a message and styles no band beyond band
                ' 0.
                If G_OZST5 > 0 Then
                    ' ASKText is cleared and then filled key by key through PutItemID: two text
                    ' lines and one OK button, with the remaining text and button slots written
                    ' explicitly as empty.
                    ASKText = ""
                    GL.UFModule.PutItemID(ASKText, "T0", "Stufenhierarchie 5 wird noch nicht unterstützt.")
                    GL.UFModule.PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater")
                    GL.UFModule.PutItemID(ASKText, "T2", "")
                    GL.UFModule.PutItemID(ASKText, "T3", "")
                    GL.UFModule.PutItemID(ASKText, "T4", "")
                    GL.UFModule.PutItemID(ASKText, "T5", "")

                    GL.UFModule.PutItemID(ASKText, "B0", "OK")
                    GL.UFModule.PutItemID(ASKText, "B1", "")
                    GL.UFModule.PutItemID(ASKText, "B2", "")
                    GL.UFModule.PutItemID(ASKText, "B3", "")
                    GL.UFModule.PutItemID(ASKText, "B4", "")
                    GL.UFModule.PutItemID(ASKText, "B5", "")
                    GL.UFModule.PutItemID(ASKText, "BI", "W")
                    ' DollarStatus is reset to 0 immediately before ASK is called.
                    DollarStatus = 0
                    Call ASK()

                ElseIf G_OZST4 > 0 Then
                    ' Bands(1) to Bands(3) must exist; if the bound data has fewer levels, the
                    ' index throws, the Catch reports it, and "Fertig..." is never shown.
                    Dim xBand1 As UltraGridBand = XGrid.DisplayLayout.Bands(1)
                    xBand1.ColHeadersVisible = False

                    ' The same column rule as band 0 applies: all columns are editable, "tx" is
                    ' visible and left-aligned, and every other column is hidden.
                    For Each xSpal As UltraGridColumn In xBand1.Columns                         'Formatierungen
                        xSpal.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit              'Komplette Tabelle editierbar 
                        Select Case xSpal.Key.ToLower
                            Case "tx"
                                xSpal.CellAppearance.TextHAlign = HAlign.Left
                                xSpal.Header.Appearance.TextHAlign = HAlign.Left
                                xSpal.Header.Appearance.BackColor = HeaderFarbe
                                xSpal.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xSpal.CellAppearance.BackColor = OZANZ_FARBE_H
                                xSpal.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True         'Filterbar
                            Case Else
                                xSpal.Hidden = True
                        End Select
                    Next

                    ' The second child band gets the same treatment as band 1.
                    Dim xBand2 As UltraGridBand = XGrid.DisplayLayout.Bands(2)
                    xBand2.ColHeadersVisible = False

                    For Each xSpal As UltraGridColumn In xBand2.Columns                         'Formatierungen
                        xSpal.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit              'Komplette Tabelle editierbar 
                        Select Case xSpal.Key.ToLower
                            Case "tx"
                                xSpal.CellAppearance.TextHAlign = HAlign.Left
                                xSpal.Header.Appearance.TextHAlign = HAlign.Left
                                xSpal.Header.Appearance.BackColor = HeaderFarbe
                                xSpal.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xSpal.CellAppearance.BackColor = OZANZ_FARBE_H
                                xSpal.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True         'Filterbar
                            Case Else
                                xSpal.Hidden = True
                        End Select
                    Next

                    ' The third child band is the deepest level styled, matching hierarchy level
                    ' 4.
                    Dim xBand3 As UltraGridBand = XGrid.DisplayLayout.Bands(3)
                    xBand3.ColHeadersVisible = False

                    For Each xSpal As UltraGridColumn In xBand3.Columns                         'Formatierungen
                        xSpal.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit              'Komplette Tabelle editierbar 
                        Select Case xSpal.Key.ToLower
                            Case "tx"
                                xSpal.CellAppearance.TextHAlign = HAlign.Left
                                xSpal.Header.Appearance.TextHAlign = HAlign.Left
                                xSpal.Header.Appearance.BackColor = HeaderFarbe
                                xSpal.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xSpal.CellAppearance.BackColor = OZANZ_FARBE_H
                                xSpal.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True         'Filterbar
                            Case Else
                                xSpal.Hidden = True
                        End Select
                    Next
                ElseIf G_OZST3 > 0 Then
                    ' Level 3 styles two child bands, band 1 and band 2.
                    Dim xBand1 As UltraGridBand = XGrid.DisplayLayout.Bands(1)
                    xBand1.ColHeadersVisible = False

                    For Each xSpal As UltraGridColumn In xBand1.Columns                         'Formatierungen
                        xSpal.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit              'Komplette Tabelle editierbar 
                        Select Case xSpal.Key.ToLower
                            Case "tx"
                                xSpal.CellAppearance.TextHAlign = HAlign.Left
                                xSpal.Header.Appearance.TextHAlign = HAlign.Left
                                xSpal.Header.Appearance.BackColor = HeaderFarbe
                                xSpal.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xSpal.CellAppearance.BackColor = OZANZ_FARBE_H
                                xSpal.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True         'Filterbar
                            Case Else
                                xSpal.Hidden = True
                        End Select
                    Next

                    ' Band 2 is the deepest band styled for level 3.
                    Dim xBand2 As UltraGridBand = XGrid.DisplayLayout.Bands(2)
                    xBand2.ColHeadersVisible = False

                    For Each xSpal As UltraGridColumn In xBand2.Columns                         'Formatierungen
                        xSpal.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit              'Komplette Tabelle editierbar 
                        Select Case xSpal.Key.ToLower
                            Case "tx"
                                xSpal.CellAppearance.TextHAlign = HAlign.Left
                                xSpal.Header.Appearance.TextHAlign = HAlign.Left
                                xSpal.Header.Appearance.BackColor = HeaderFarbe
                                xSpal.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xSpal.CellAppearance.BackColor = OZANZ_FARBE_H
                                xSpal.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True         'Filterbar
                            Case Else
                                xSpal.Hidden = True
                        End Select
                    Next

                ElseIf G_OZST2 > 0 Then
                    ' Level 2 styles only band 1. If none of the G_OZST flags is positive, band 0
                    ' is the only band configured.
                    Dim xBand1 As UltraGridBand = XGrid.DisplayLayout.Bands(1)
                    xBand1.ColHeadersVisible = False

                    For Each xSpal As UltraGridColumn In xBand1.Columns                         'Formatierungen
                        xSpal.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit              'Komplette Tabelle editierbar 
                        Select Case xSpal.Key.ToLower
                            Case "tx"
                                xSpal.CellAppearance.TextHAlign = HAlign.Left
                                xSpal.Header.Appearance.TextHAlign = HAlign.Left
                                xSpal.Header.Appearance.BackColor = HeaderFarbe
                                xSpal.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xSpal.CellAppearance.BackColor = OZANZ_FARBE_H
                                xSpal.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True         'Filterbar
                            Case Else
                                xSpal.Hidden = True
                        End Select
                    Next

                End If

                ' Reached only if no exception occurred in the tree setup.
                iBS_SetStatusText("Fertig...")
                Me.Refresh()
            Catch ex As Exception
                ' Creating the Fehlermeldung object is the whole error handling here; the instance
                ' itself is not used further.
                Dim xFehler As New GL.Fehlermeldung(New StackTrace(ex, True), ex, False, "")
            End Try
        Else                                                        'Positionsanzeige
            ' In position mode, the whole band 0 is laid out as one row level under one hidden
            ' group.
            iBS_SetStatusText("Aufbereiten Positionsanzeige...")
            Me.Refresh()
            ' With zebra colours on, iBSuGrid_InitFarben receives two foreground/background colour
            ' pairs. Without them, cell and row borders are removed and the per-column colours set
            ' further down are used instead.
            If ZEBRA_EIN = True Then                                    'Zebra-Farben
                Call iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
            Else
                OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
                OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
                OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle 'Vertikale Mitte der Zelle
            End If

            Try
                ' LevelCount 1 puts all columns on a single row level, and the hidden group "T1"
                ' holds them all.
                Dim xBand As UltraGridBand = e.Layout.Bands(0)
                xBand.LevelCount = 1
                ' Clearing first means a repeated InitializeLayout starts from an empty group
                ' collection instead of adding "T1" a second time.
                xBand.Groups.Clear()                                                            'Spalten-Überschriften Gruppierung löschen
                xBand.GroupHeadersVisible = False                                               'Spalten-Überschriften Gruppierung löschen
                xBand.Groups.Add("T1")                                                          'Spalten-Überschriften Gruppierung erzeugen

                e.Layout.GroupByBox.Hidden = True                                                    'Spaltenheader-Groupierung ausblenden
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                ' Empty rows fill the remaining grid area below the data in this mode.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                ' Every column is assigned to group T1 and made editable before the Select decides
                ' which columns stay visible.
                For Each xSpal As UltraGridColumn In xBand.Columns                         'Formatierungen
                    xSpal.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit              'Komplette Tabelle editierbar 
                    xSpal.Group = xBand.Groups.Item("T1")                                           'Spalten-Überschriften Gruppierung erzeugen
                    ' Only DROZ and KURZ remain visible. Under ResizeAllColumns their widths of 70
                    ' and 190 act as proportions, so for example DROZ takes about 70/260, roughly
                    ' 27 percent, of the available width.
                    Select Case xSpal.Key.ToLower
                        Case "droz"
                            xSpal.Header.Caption = "Stufe"
                            xSpal.Width = 70
                            xSpal.Header.Appearance.TextHAlign = HAlign.Left
                            xSpal.Header.Appearance.BackColor = HeaderFarbe
                            xSpal.CellAppearance.TextHAlign = HAlign.Left
                            ' In zebra mode the column colours are left alone so the striping from
                            ' iBSuGrid_InitFarben is not covered.
                            If ZEBRA_EIN = False Then
                                xSpal.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xSpal.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            xSpal.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True         'Filterbar
                            xSpal.Level = 0
                        ' KURZ is on the same level 0 as DROZ, so both sit side by side on one
                        ' row.
                        Case "kurz"
                            xSpal.Header.Caption = "Kurztext"
                            xSpal.Width = 190
                            xSpal.Header.Appearance.TextHAlign = HAlign.Left
                            xSpal.Header.Appearance.BackColor = HeaderFarbe
                            xSpal.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                xSpal.CellAppearance.ForeColor = OZANZ_FARBE_V
                                xSpal.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            xSpal.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True         'Filterbar
                            xSpal.Level = 0
                        Case Else
                            xSpal.Hidden = True
                    End Select
                Next

                ' xVorzugPos counts display positions, so DROZ ends up first and KURZ second. The
                ' inner Try silently ignores a missing column key so that the rest of the layout
                ' still counts as done.
                Dim xVorzugPos As Integer = 0
                Try
                    e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = xVorzugPos : xVorzugPos += 1
                    e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = xVorzugPos : xVorzugPos += 1

                Catch ex As Exception
                End Try

            Catch ex As Exception
                Dim xFehler As New GL.Fehlermeldung(New StackTrace(ex, True), ex, False, "")
            End Try


            ' This runs outside the main Try, so the active row colours BAR.AKT_ZEILE_V and
            ' BAR.AKT_ZEILE_H are applied to every band even if the column setup failed.
            If ZEBRA_EIN = True Then
                Try
                    For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In OZANZ.DisplayLayout.Bands
                        With band.Override
                            .ActiveRowAppearance.ForeColor = BAR.AKT_ZEILE_V
                            .ActiveRowAppearance.BackColor = BAR.AKT_ZEILE_H
                        End With
                    Next
                Catch ex As Exception
                    Dim xFehler As New GL.Fehlermeldung(New StackTrace(ex, True), ex, False, "")
                End Try
            End If
        End If
        ' Translation and Show run in both modes and after any caught error, so the grid becomes
        ' visible even with a partial layout; an exception here is not caught in this method.
        Call GL.iBSTranslate.iBSTranslateGrid(OZANZ)
        OZANZ.Show()
    End Sub


#End Region

End Class
