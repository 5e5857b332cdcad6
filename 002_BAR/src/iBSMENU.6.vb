' Handles the layout event of the project grid PRANZ and sets up how it looks and behaves each
' time the grid builds its layout. It applies either zebra striping or solid cell borders, places
' every column in one hidden-header group on a single level, and sets row selection, hot tracking
' and filtering. Each column is then shown or hidden according to the tsm_ display settings, and
' the visible ones are put in a fixed order. After that it sets zebra active-row colors, loads the
' saved grid layout, clears the status text and translates the grid. Any error in the column setup
' or the zebra step is reported through Fehlermeldung and ends the handler early.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Windows.Forms
Imports System.Math
Imports System.Drawing
Imports System.Resources
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL
Imports Infragistics.Win.UltraWinEditors

Partial Public Class iBSMENU
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub PRANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PRANZ.InitializeLayout
        ' The status message is set and the form is refreshed before the layout work starts, so
        ' the text is painted while the grid is being prepared.
        iBS_SetStatusText("Aufbereiten Projektanzeige...")
        Me.Refresh()
        'Format
        If ZEBRA_EIN Then
            ' With zebra on, the striping colors come from iBSuGrid_InitFarben. Every column
            ' branch below skips its own fore and back colors in this case, so striping is not
            ' overwritten per cell.
            BAR_Subs.iBSuGrid_InitFarben(PRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Without zebra, solid cell and row borders and vertically centred text set the plain
            ' look. The column colors OZANZ_FARBE_V and OZANZ_FARBE_H are then applied per column
            ' further down.
            PRANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            PRANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            PRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        Try
            ' Only the first band is configured here. The column loop, the position step and the
            ' T1 group all work on this band.
            Dim band As UltraGridBand = e.Layout.Bands(0)

            ' Together with Level 0 on each visible column, a single level keeps every column on
            ' one row of the group.
            band.LevelCount = 1 ' select one band -> no band hierarchy in datagrid -> only one level, i.e. level 0
            band.Groups.Clear() ' in case of multiple calls -> make sure that everything is reset before adding groups
            band.GroupHeadersVisible = False ' no visible header for the groups
            ' create a new group with header label
            band.Groups.Add("T1") ' create a new group, use an invisible (outside the visible range) group header
            ' Hiding the group-by box stops users from grouping the project list by dragging
            ' columns.
            e.Layout.GroupByBox.Hidden = True 'so sieht der User nicht wie es angeordnet ist/ werden kann
            e.Layout.AutoFitStyle = AutoFitStyle.None
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            ' Row selectors are switched off here. The header image and silver color below only
            ' take effect where row selectors are shown.
            e.Layout.Override.RowSelectors = DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            ' Set the override property to display the entire row when the header or a cell is clicked on.
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect

            ' Set the override property to select only one row at a time when clicked on.
            e.Layout.Override.MaxSelectedRows = 1
            ' Together with the two settings above, a click on any cell selects exactly one whole
            ' row.
            e.Layout.Override.ShowInkButton = ShowInkButton.Never

            'Ausgewählte Zeile Farben
            PRANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            ' The selection overlay thickness comes from ActiveCellBorderThickness, so it follows
            ' that shared setting rather than a value fixed here.
            PRANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            PRANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
            'HOT TRACK icht kombatible mit Zebra
            PRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            ' Hot tracking tints the cell under the mouse light blue with dark blue text. This is
            ' set whether or not zebra is on.
            PRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            'Filter
            PRANZ.DisplayLayout.Override.AllowRowFiltering = DefaultableBoolean.True
            ' GLDLLVar.SuchzeileInGrid chooses between a filter row with Match as the default
            ' operator and the grid's default filter UI. Filtering is allowed on the band, but the
            ' NUMMER column turns it off for itself.
            If GLDLLVar.SuchzeileInGrid Then
                PRANZ.DisplayLayout.Override.FilterUIType = FilterUIType.FilterRow
                PRANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Match
            Else

                PRANZ.DisplayLayout.Override.FilterUIType = FilterUIType.Default
                PRANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Default
            End If
            ' set the properties of the columns
            For Each col As UltraGridColumn In band.Columns

                ' Disabled activation keeps cells from being activated or edited. Clicks still
                ' select the whole row because of CellClickAction.RowSelect.
                col.CellActivation = Activation.Disabled 'ermöglicht Spalten umzusortieren und Spaltendicke zu ändern
                ' The column joins group T1 here, before the Select Case decides whether it is
                ' shown or hidden.
                col.Group = band.Groups("T1") ' assign column to the group Text1
                ' set properties according to requirements
                Select Case col.Key.ToLower
                    ' The NUMMER header shows the hit count. A bullet is added whenever a project
                    ' filter from the user settings (pr_von1 not empty) or one of the ANZ_LI_
                    ' display limits is active. pr_von1 is checked first, then 100, year, half
                    ' year and quarter year. For example, hits = 42 with pr_von1 set gives "42 •"
                    ' with the user-filter tooltip.
                    Case "nummer" : If pr_von1 <> "" Then
                            col.Header.Caption = CStr(hits) & " •"
                            col.Header.ToolTipText = "Ein Projektfilter aus den Benutzereinstellungen ist gesetzt."
                        Else
                            If ANZ_LI_100 Then
                                col.Header.Caption = CStr(hits) & " •"
                                col.Header.ToolTipText = "Anzeigeeinstellung: Die letzten '100' Projekte anzeigen."
                            ElseIf ANZ_LI_LJA Then
                                col.Header.Caption = CStr(hits) & " •"
                                col.Header.ToolTipText = "Anzeigeeinstellung: Die Projekte des letzten Jahres werden angezeigt."
                            ElseIf ANZ_LI_LHJ Then
                                col.Header.Caption = CStr(hits) & " •"
                                col.Header.ToolTipText = "Anzeigeeinstellung: Die Projekte des letzten halben Jahres werden angezeigt."
                            ElseIf ANZ_LI_LVJ Then
                                col.Header.Caption = CStr(hits) & " •"
                                col.Header.ToolTipText = "Anzeigeeinstellung: Die Projekte des letzten viertel Jahres werden angezeigt."
                            Else
                                ' Only when no filter and no display limit is active does the
                                ' header show the bare count, for example "42".
                                col.Header.Caption = CStr(hits)
                                col.Header.ToolTipText = "Kein Projektfilter und keine Gruppe aktiviert."
                            End If
                        End If

                        col.Width = 50
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        ' The number column carries the hit count in its header and is left out of
                        ' row filtering.
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0

                    ' Optional columns such as STATUS are formatted and kept on level 0 only when
                    ' their tsm_ flag is set. Otherwise they are hidden but not excluded from the
                    ' column chooser, unlike the columns handled by Case Else.
                    Case "status"
                        If tsm_STATUS Then
                            col.Header.Caption = "Status"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.Level = 0
                        Else
                            col.Hidden = True
                        End If
                    ' KUERZEL, KUBEZ1 and BAUHERR have no flag in this loop and are always
                    ' formatted as visible columns.
                    Case "kuerzel"
                        col.Header.Caption = "Kürzel"
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.Level = 0

                    Case "kubez1"
                        col.Header.Caption = "Bezeichnung 1"
                        col.Width = 200
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.Level = 0

                    Case "kubez2"
                        If tsm_KUBEZ2 Then
                            col.Header.Caption = "Bezeichnung 2"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.Level = 0
                        Else
                            col.Hidden = True
                        End If
                    Case "kubez3"
                        If tsm_KUBEZ3 Then
                            col.Header.Caption = "Bezeichnung 3"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.Level = 0
                        Else
                            col.Hidden = True
                        End If
                    Case "bauherr"
                        col.Header.Caption = "Bauherr"
                        col.Width = 100
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.Level = 0

                    Case "kalkulator"
                        If tsm_KALKULATOR Then
                            col.Header.Caption = "Kalkulator"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.Level = 0
                        Else
                            col.Hidden = True
                        End If

                    ' ASUMME is right-aligned so that amounts line up, and its header is centred.
                    Case "asumme"
                        If tsm_KALKULIERT Then
                            col.Header.Caption = "Summe €"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.CellAppearance.TextHAlign = HAlign.Right
                            col.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.Level = 0
                        Else
                            col.Hidden = True
                        End If

                    Case "submission"
                        If tsm_SUBMISSION Then
                            col.Header.Caption = "Submission"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.Level = 0
                        Else
                            col.Hidden = True
                        End If



                    Case "uhr"
                        If tsm_UHRZEIT Then
                            col.Header.Caption = "Um"
                            col.Width = 30
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.Level = 0
                        Else
                            col.Hidden = True
                        End If

                    Case "kostenstelle"
                        If tsm_KOSTENSTELLE Then
                            col.Header.Caption = "Kostenstelle"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.Level = 0
                        Else
                            col.Hidden = True
                        End If

                    ' Unlike the other flags, the group column is controlled by the Checked state
                    ' of the tsm_GRUPPE menu item.
                    Case "gruppe"
                        If tsm_GRUPPE.Checked Then
                            col.Header.Caption = "Gruppe"
                            col.Width = 100
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.Level = 0
                        Else
                            col.Hidden = True
                        End If

                    Case "anlage"
                        If tsm_DAT_ANL Then
                            col.Header.Caption = "Anlage"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.Level = 0
                        Else
                            col.Hidden = True
                        End If

                    ' Columns not named in any case are hidden and also removed from the column
                    ' chooser, so the user cannot bring them back from there.
                    Case Else 'andere Spalten werden versteckt
                        col.Hidden = True
                        col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End Select
            Next col    'Weiter zur nächsten Spalte

            ' Positions are handed out one after another. The four fixed columns take positions 0
            ' to 3, and each optional column with its flag set takes the next free number. For
            ' example, with only tsm_STATUS and tsm_DAT_ANL set, STATUS gets 4 and ANLAGE gets 5.
            Dim SpaltenPosition As Integer
            'Sortiert nach dem Override PRANZ_InitializeLayout
            SpaltenPosition = 0
            ' The column names in these lookups are in upper case, while the loop above compared
            ' lower-cased keys.
            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = SpaltenPosition : SpaltenPosition += 1
            e.Layout.Bands(0).Columns("KUERZEL").Header.VisiblePosition = SpaltenPosition : SpaltenPosition += 1
            e.Layout.Bands(0).Columns("KUBEZ1").Header.VisiblePosition = SpaltenPosition : SpaltenPosition += 1
            e.Layout.Bands(0).Columns("BAUHERR").Header.VisiblePosition = SpaltenPosition : SpaltenPosition += 1
            If tsm_STATUS Then e.Layout.Bands(0).Columns("STATUS").Header.VisiblePosition = SpaltenPosition : SpaltenPosition += 1
            If tsm_KUBEZ2 Then e.Layout.Bands(0).Columns("KUBEZ2").Header.VisiblePosition = SpaltenPosition : SpaltenPosition += 1
            If tsm_KUBEZ3 Then e.Layout.Bands(0).Columns("KUBEZ3").Header.VisiblePosition = SpaltenPosition : SpaltenPosition += 1
            If tsm_BAUHERR Then e.Layout.Bands(0).Columns("BAUHERR").Header.VisiblePosition = SpaltenPosition : SpaltenPosition += 1
            If tsm_KALKULATOR Then e.Layout.Bands(0).Columns("KALKULATOR").Header.VisiblePosition = SpaltenPosition : SpaltenPosition += 1
            If tsm_KALKULIERT Then e.Layout.Bands(0).Columns("ASUMME").Header.VisiblePosition = SpaltenPosition : SpaltenPosition += 1
            If tsm_SUBMISSION Then e.Layout.Bands(0).Columns("SUBMISSION").Header.VisiblePosition = SpaltenPosition : SpaltenPosition += 1
            If tsm_UHRZEIT Then e.Layout.Bands(0).Columns("UHR").Header.VisiblePosition = SpaltenPosition : SpaltenPosition += 1
            If tsm_KOSTENSTELLE Then e.Layout.Bands(0).Columns("KOSTENSTELLE").Header.VisiblePosition = SpaltenPosition : SpaltenPosition += 1
            ' This uses tsm_GRUPPE.Checked, the same test that decided above whether GRUPPE is
            ' shown.
            If tsm_GRUPPE.Checked Then e.Layout.Bands(0).Columns("GRUPPE").Header.VisiblePosition = SpaltenPosition : SpaltenPosition += 1
            If tsm_DAT_ANL Then e.Layout.Bands(0).Columns("ANLAGE").Header.VisiblePosition = SpaltenPosition : SpaltenPosition += 1


        Catch ex As Exception
            ' Any exception in the block above is reported through Fehlermeldung, and the handler
            ' ends. The zebra active-row colors, the layout load, the status reset and the
            ' translation are then skipped.
            Dim st As New StackTrace
            Dim xx As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' With zebra on, every band gets the AKT_ZEILE_ colors for its active row. This is how the
        ' current row stays visible, because zebra mode skips the per-column colors.
        If ZEBRA_EIN Then
            Try
                Dim Bands As BandsCollection
                Bands = PRANZ.DisplayLayout.Bands
                For Each B As UltraGridBand In Bands
                    With B.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V 'Schriftfarbe in der Gurppenzeile - vordergrundfarbe
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H 'Zellenhintergrundfarbe
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace
                ' A failure here ends the handler, so the saved layout is not loaded, the status
                ' text is not cleared and the grid is not translated.
                Dim nix As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If

        ' The saved layout is loaded only after all column settings are applied, so anything it
        ' changes is not overwritten by the code above.
        If PRANZ.iBSLayoutVerwalten Then PRANZ.iBSLayoutLaden()
        'Status löschen
        iBS_SetStatusText("")
        ' The status text is cleared and the form is refreshed once the layout work is done.
        Me.Refresh()
        ' The grid is shown only after its layout is complete.
        PRANZ.Show()
        'Translation
        iBSTranslateGrid(PRANZ)
    End Sub

End Class
