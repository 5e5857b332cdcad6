' Configures the project list grid PRANZ each time its layout is initialised, based on the form's
' menu toggles and on the project filter and group values. The single handler first applies either
' zebra colours or solid borders. It then sets band-wide behaviour for selection, filtering and
' row selectors, and walks every column to set its caption, width, alignment, colour and
' visibility. A second pass numbers the visible positions in a fixed order. The same tsm_* items
' drive both passes, so a column hidden in the first is also skipped in the second. After that it
' applies active-row colours, loads any managed layout, shows the grid and translates it, unless
' an error has already ended the handler.
Imports Infragistics.Win.UltraWinGrid  ' infragistics
Imports Infragistics.Win

Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Imports GL
Imports CYLARIA.ENTW.iBS

Partial Class KABPR111
    Inherits iBSForm

    ''' <summary>
    ''' Runs when PRANZ raises InitializeLayout, so every rebind or layout reset rebuilds the
    ''' display from the current menu state. Any exception inside the main block is reported and
    ''' ends the handler before the grid is shown or translated.
    ''' </summary>
    Private Sub PRANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PRANZ.InitializeLayout

        ' Holds the cell text colour chosen by the three colour menu items. If none of them is
        ' checked, it keeps the default Color value.
        Dim FontColor As Color

        '------------- ZEBRASTREIFEN --------
        If ZEBRA_EIN Then
            ' With zebra striping on, iBSuGrid_InitFarben receives the grid and four colour
            ' values. The border and vertical alignment settings of the other branch are not
            ' applied here.
            iBSuGrid_InitFarben(PRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Without zebra striping, cells and rows get solid borders and vertically centred text
            ' instead.
            With PRANZ
                ' Set Border Style to Solid
                .DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                .DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                .DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
            End With
        End If
        '--------------------------------

        Try

            ' All column work targets only the first band, so a child band, if present, keeps its
            ' own defaults.
            With e.Layout.Bands(0)

                ' One level per row. Every visible column below is put on level 0, which keeps
                ' each record on a single line.
                .LevelCount = 1

                ' Clearing before adding lets the handler run again on the same band without a
                ' second group keyed T1. The group header is hidden, so T1 only serves as a
                ' container for the columns.
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                ' Hides the drag area for grouping by column, so users cannot group the list by
                ' dragging a header there.
                e.Layout.GroupByBox.Hidden = True

                ' When the fixed-grid menu item is checked, columns keep the widths set below.
                ' Otherwise the grid resizes all columns to fill its width.
                If tsm_GRID_FIX.Checked Then
                    e.Layout.AutoFitStyle = AutoFitStyle.None
                Else
                    e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                End If

                ' Fills the space below the last data row with empty rows so the grid area never
                ' looks blank.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True


                ' --------------------------------------------------
                ' GRUPPIERTE KOPFZEILE
                ' --------------------------------------------------

                Try
                    ' LOSP is turned into a checkbox column ahead of the loop. If the data has no
                    ' LOSP column, the exception is swallowed here and layout continues; the loop
                    ' later sets its group and level again.
                    .Columns("LOSP").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                    .Columns("LOSP").Group = .Groups("T1")
                    .Columns("LOSP").Level = 0
                Catch ex As Exception

                End Try

                ' Zeilenselektor
                e.Layout.Override.RowSelectors = DefaultableBoolean.False

                ' Font-Style der Zeilenselektoren
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex

                ' Row selectors are switched off above, so the number style, header image and back
                ' colour set here only take effect if a stored layout or later code turns them
                ' back on.
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default

                ' Dokumentenicon im Zeilenselektor anzeigen
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                ' Silver back colour for the row selector area, applied together with the document
                ' icon in its header.
                e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver

                ' A click on any cell selects the whole row. At most one row can be selected at a
                ' time, which matches the read-only cells set in the loop.
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = ShowInkButton.Never

                ' The selection overlay uses a dark blue border whose thickness comes from
                ' ActiveCellBorderThickness, over the system highlight colour.
                PRANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                PRANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                PRANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                ' Hot-tracked cells turn dark blue on light blue while the mouse is over them.
                PRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                PRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Row filtering is enabled for the band. The Nummer column opts out of it later.
                PRANZ.DisplayLayout.Override.AllowRowFiltering = DefaultableBoolean.True

                ' With the search-row option set, a filter row appears above the data and typed
                ' text matches values that start with it. Otherwise the grid uses the default
                ' filter UI and operator.
                If iBSVariable.GLDLLVar.SuchzeileInGrid Then
                    PRANZ.DisplayLayout.Override.FilterUIType = FilterUIType.FilterRow
                    PRANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.StartsWith
                Else
                    PRANZ.DisplayLayout.Override.FilterUIType = FilterUIType.Default
                    PRANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Default
                End If

                ' The first checked colour item wins, tested in the order black, blue, green. The
                ' result is applied to the cell text of every visible column below.
                If tsm_ANZ_LI_FARBE_BLACK.Checked Then
                    FontColor = Color.Black
                ElseIf tsm_ANZ_LI_FARBE_BLUE.Checked Then
                    FontColor = Color.Blue
                ElseIf tsm_ANZ_LI_FARBE_GRUEN.Checked Then
                    FontColor = Color.DarkGreen
                End If

                ' Die Grid-Spaltenköpfe anpassen

                Dim ColumnEnum As ColumnEnumerator = .Columns.GetEnumerator()

                ' Walks every column the data source produced, so each one is either configured or
                ' hidden. None is left untouched.
                While ColumnEnum.MoveNext

                    Dim grid_column As UltraGridColumn = ColumnEnum.Current

                    ' Every cell is read-only, including the LOSP checkbox. The grid is used for
                    ' viewing and selecting rows, not for editing.
                    grid_column.CellActivation = Activation.NoEdit


                    ' Each column, hidden or not, joins group T1 so all of them sit in the one
                    ' group created above.
                    grid_column.Group = .Groups("T1")

                    ' Keys are matched in lower case, so NUMMER and nummer hit the same branch.
                    ' Any key not listed falls to Case Else and is hidden.
                    Select Case grid_column.Key.ToLower
                        Case "nummer"

                            ' The header states which list restriction is active, checked in
                            ' priority order: group, two user filters, one user filter, then the
                            ' last 100, last year, last half year and last quarter display
                            ' options. Example: pr_gruppe is empty, pr_von1 is "5" and pr_von2 is
                            ' empty, so the one-filter tooltip is shown. The group case also needs
                            ' tsm_ANZ_GR checked.
                            If pr_gruppe <> "" And tsm_ANZ_GR.Checked Then
                                grid_column.Header.Caption = HITS & " [" & pr_gruppe & "]"
                                grid_column.Header.ToolTipText = "Liste nach Projektgruppe ist aktiviert. Gruppe: " & pr_gruppe
                            ElseIf pr_von1 <> "0" And pr_von2 <> "" Then
                                grid_column.Header.Caption = HITS & " •"
                                grid_column.Header.ToolTipText = "Zwei Projektfilter aus den Benutzereinstellungen sind gesetzt [Von='" & pr_von1 & "'|Bis='" & pr_bis1 & "'] und [Von='" & pr_von2 & "'|Bis='" & pr_bis2 & "']."
                            ElseIf pr_von1 <> "0" Then
                                grid_column.Header.Caption = HITS & " •"
                                grid_column.Header.ToolTipText = "Ein Projektfilter aus den Benutzereinstellungen ist gesetzt [Von='" & pr_von1 & "'|Bis='" & pr_bis1 & "']."
                            ElseIf tsm_ANZ_LI_100.Checked Then
                                grid_column.Header.Caption = HITS & " •"
                                grid_column.Header.ToolTipText = "Anzeigeeinstellung: Die letzten '100' Projekte anzeigen."
                            ElseIf tsm_ANZ_LI_LJA.Checked Then
                                grid_column.Header.Caption = HITS & " •"
                                grid_column.Header.ToolTipText = "Anzeigeeinstellung: Die Projekte des letzten Jahres werden angezeigt."
                            ElseIf tsm_ANZ_LI_LHJ.Checked Then
                                grid_column.Header.Caption = HITS & " •"
                                grid_column.Header.ToolTipText = "Anzeigeeinstellung: Die Projekte des letzten halben Jahres werden angezeigt."
                            ElseIf tsm_ANZ_LI_LVJ.Checked Then
                                grid_column.Header.Caption = HITS & " •"
                                grid_column.Header.ToolTipText = "Anzeigeeinstellung: Die Projekte des letzten viertel Jahres werden angezeigt."
                            Else
                                ' The bare count caption without a dot marks the case where none
                                ' of the restrictions above applies.
                                grid_column.Header.Caption = HITS
                                grid_column.Header.ToolTipText = "Kein Projektfilter und keine Gruppe aktiviert."
                            End If

                            ' Nummer is always visible with a bold centred header.
                            grid_column.Width = 50
                            grid_column.Header.Appearance.TextHAlign = HAlign.Center
                            grid_column.Header.Appearance.BackColor = HeaderFarbe
                            grid_column.Header.Appearance.FontData.Bold = DefaultableBoolean.True

                            grid_column.CellAppearance.TextHAlign = HAlign.Left
                            grid_column.CellAppearance.ForeColor = FontColor
                            ' Its own filter cell is switched off even though band-wide filtering
                            ' is on.
                            grid_column.AllowRowFiltering = DefaultableBoolean.False

                            grid_column.Level = 0

                        Case "status"

                            ' Status is shown only when its menu item is checked. When it is
                            ' unchecked the column is hidden, and the ordering pass below also
                            ' skips it.
                            If tsm_STATUS.Checked Then

                                ' With a project filter active, the caption names the status
                                ' filter value.
                                If ProjektFilter Then
                                    If pr_sta1 <> "" Then
                                        grid_column.Header.Caption = "Status [Projektfilter: " & pr_sta1 & "]"
                                    End If
                                    ' pr_sta2 is tested after pr_sta1, so when both are set the
                                    ' caption names pr_sta2. When both are empty, the caption is
                                    ' left as the grid had it.
                                    If pr_sta2 <> "" Then
                                        grid_column.Header.Caption = "Status [Projektfilter: " & pr_sta2 & "]"
                                    End If
                                Else
                                    grid_column.Header.Caption = "Status"
                                End If


                                ' The visible Status column gets a narrow 50-pixel width, left
                                ' alignment and the shared header colour.
                                grid_column.Width = 50
                                grid_column.Header.Appearance.TextHAlign = HAlign.Left
                                grid_column.CellAppearance.TextHAlign = HAlign.Left

                                grid_column.Header.Appearance.BackColor = HeaderFarbe

                                grid_column.CellAppearance.ForeColor = FontColor
                                grid_column.Level = 0
                            Else
                                grid_column.Hidden = True
                            End If

                        Case "kubez1"


                            ' KUBEZ1 is always visible. Only its caption changes to signal that a
                            ' project filter is active.
                            If ProjektFilter Then
                                grid_column.Header.Caption = "Bezeichnung 1 [Projektfilter: Aktiv]"
                            Else
                                grid_column.Header.Caption = "Bezeichnung 1"
                            End If

                            grid_column.Width = 200
                            grid_column.Header.Appearance.TextHAlign = HAlign.Left
                            grid_column.CellAppearance.TextHAlign = HAlign.Left
                            grid_column.Header.Appearance.BackColor = HeaderFarbe
                            grid_column.CellAppearance.ForeColor = FontColor

                            grid_column.Level = 0

                        Case "kubez2"
                            ' From here on, each optional column follows its own menu item. When
                            ' checked, it gets a caption, width, left alignment, header colour,
                            ' font colour and level 0. When unchecked, it is only hidden and stays
                            ' in the column chooser, unlike the unknown columns in Case Else.
                            If tsm_KUBEZ2.Checked Then
                                grid_column.Header.Caption = "Bezeichnung 2"
                                grid_column.Width = 200
                                grid_column.Header.Appearance.TextHAlign = HAlign.Left
                                grid_column.CellAppearance.TextHAlign = HAlign.Left
                                grid_column.Header.Appearance.BackColor = HeaderFarbe
                                grid_column.CellAppearance.ForeColor = FontColor
                                grid_column.Level = 0
                            Else
                                ' Hidden this way, the column is also skipped by the tsm_KUBEZ2
                                ' test in the ordering pass, so the two places must be changed
                                ' together.
                                grid_column.Hidden = True
                            End If
                        Case "kubez3"
                            If tsm_KUBEZ3.Checked Then
                                grid_column.Header.Caption = "Bezeichnung 3"
                                grid_column.Width = 200
                                grid_column.Header.Appearance.TextHAlign = HAlign.Left
                                grid_column.CellAppearance.TextHAlign = HAlign.Left
                                grid_column.Header.Appearance.BackColor = HeaderFarbe
                                grid_column.CellAppearance.ForeColor = FontColor
                                grid_column.Level = 0
                            Else
                                grid_column.Hidden = True
                            End If

                        Case "bauherr"
                            If tsm_BAUHERR.Checked Then
                                grid_column.Header.Caption = "Bauherr"
                                grid_column.Width = 100
                                grid_column.Header.Appearance.TextHAlign = HAlign.Left
                                grid_column.CellAppearance.TextHAlign = HAlign.Left
                                grid_column.Header.Appearance.BackColor = HeaderFarbe
                                grid_column.CellAppearance.ForeColor = FontColor
                                grid_column.Level = 0
                            Else
                                grid_column.Hidden = True
                            End If
                        Case "planer"
                            If tsm_PLANER.Checked Then
                                grid_column.Header.Caption = "Planer"
                                grid_column.Width = 100
                                grid_column.Header.Appearance.TextHAlign = HAlign.Left
                                grid_column.CellAppearance.TextHAlign = HAlign.Left
                                grid_column.Header.Appearance.BackColor = HeaderFarbe
                                grid_column.CellAppearance.ForeColor = FontColor
                                grid_column.Level = 0
                            Else
                                grid_column.Hidden = True
                            End If

                        Case "kalkulator"
                            If tsm_KALKULATOR.Checked Then
                                grid_column.Header.Caption = "Kalkulator"
                                grid_column.Width = 50
                                grid_column.Header.Appearance.TextHAlign = HAlign.Left
                                grid_column.CellAppearance.TextHAlign = HAlign.Left
                                grid_column.Header.Appearance.BackColor = HeaderFarbe
                                grid_column.CellAppearance.ForeColor = FontColor
                                grid_column.Level = 0
                            Else
                                grid_column.Hidden = True
                            End If
                        ' The calculated sum column is the only one with right-aligned cells,
                        ' which lines up amounts; its header stays centred.
                        Case "asumme"
                            If tsm_KALKULIERT.Checked Then
                                grid_column.Header.Caption = "Summe €"
                                grid_column.Width = 50
                                grid_column.Header.Appearance.TextHAlign = HAlign.Center
                                ' Right alignment applies to the cell text only, not to the
                                ' header.
                                grid_column.CellAppearance.TextHAlign = HAlign.Right
                                grid_column.Header.Appearance.BackColor = HeaderFarbe
                                grid_column.CellAppearance.ForeColor = FontColor
                                grid_column.Level = 0
                            Else
                                grid_column.Hidden = True
                            End If
                        Case "submission"
                            If tsm_SUBMISSION.Checked Then
                                grid_column.Header.Caption = "Submission"
                                grid_column.Width = 50
                                grid_column.Header.Appearance.TextHAlign = HAlign.Left
                                grid_column.CellAppearance.TextHAlign = HAlign.Left
                                grid_column.Header.Appearance.BackColor = HeaderFarbe
                                grid_column.CellAppearance.ForeColor = FontColor
                                grid_column.Level = 0
                            Else
                                grid_column.Hidden = True
                            End If
                        ' The time column is the narrowest of the optional text columns at 30
                        ' pixels.
                        Case "uhr"
                            If tsm_UHRZEIT.Checked Then
                                grid_column.Header.Caption = "Um"
                                grid_column.Width = 30
                                grid_column.Header.Appearance.TextHAlign = HAlign.Left
                                grid_column.CellAppearance.TextHAlign = HAlign.Left
                                grid_column.Header.Appearance.BackColor = HeaderFarbe
                                grid_column.CellAppearance.ForeColor = FontColor
                                grid_column.Level = 0
                            Else
                                grid_column.Hidden = True
                            End If

                        Case "kostenstelle"
                            If tsm_KOSTENSTELLE.Checked Then
                                grid_column.Header.Caption = "Kostenstelle"
                                grid_column.Width = 50
                                grid_column.Header.Appearance.TextHAlign = HAlign.Left
                                grid_column.CellAppearance.TextHAlign = HAlign.Left
                                grid_column.Header.Appearance.BackColor = HeaderFarbe
                                grid_column.CellAppearance.ForeColor = FontColor
                                grid_column.Level = 0
                            Else
                                grid_column.Hidden = True
                            End If
                        Case "gruppe"
                            If tsm_GRUPPE.Checked Then
                                grid_column.Header.Caption = "Gruppe"
                                grid_column.Width = 100
                                grid_column.Header.Appearance.TextHAlign = HAlign.Left
                                grid_column.CellAppearance.TextHAlign = HAlign.Left
                                grid_column.Header.Appearance.BackColor = HeaderFarbe
                                grid_column.CellAppearance.ForeColor = FontColor

                                grid_column.Level = 0
                            Else
                                grid_column.Hidden = True
                            End If

                        Case "anlage"
                            If tsm_DAT_ANL.Checked Then
                                grid_column.Header.Caption = "Anlage"
                                grid_column.Width = 50
                                grid_column.Header.Appearance.TextHAlign = HAlign.Left
                                grid_column.CellAppearance.TextHAlign = HAlign.Left
                                grid_column.Header.Appearance.BackColor = HeaderFarbe
                                grid_column.CellAppearance.ForeColor = FontColor
                                grid_column.Level = 0
                            Else
                                grid_column.Hidden = True
                            End If
                        Case "kuerzel"
                            If tsm_KUERZEL.Checked Then
                                grid_column.Header.Caption = "Kürzel"
                                grid_column.Width = 80
                                grid_column.Header.Appearance.TextHAlign = HAlign.Left
                                grid_column.CellAppearance.TextHAlign = HAlign.Left
                                grid_column.Header.Appearance.BackColor = HeaderFarbe
                                grid_column.CellAppearance.ForeColor = FontColor
                                grid_column.Level = 0
                            Else
                                grid_column.Hidden = True
                            End If

                        ' The delete-lock column is only 20 pixels wide, so its short caption LöSp
                        ' is explained by a header tooltip.
                        Case "losp"
                            If tsm_LOESCHSPERRE.Checked Then
                                grid_column.Header.Caption = "LöSp"
                                grid_column.Header.ToolTipText = "Löschsperre"
                                ' 20 pixels is enough for the checkbox style set on this column
                                ' before the loop.
                                grid_column.Width = 20
                                grid_column.Header.Appearance.TextHAlign = HAlign.Center
                                grid_column.CellAppearance.TextHAlign = HAlign.Left
                                grid_column.Header.Appearance.BackColor = HeaderFarbe
                                grid_column.CellAppearance.ForeColor = FontColor
                                grid_column.Level = 0
                            Else
                                grid_column.Hidden = True
                            End If


                        ' The three additional text columns are shown without any menu toggle
                        ' whenever the data contains them.
                        Case "ad_text1"
                            grid_column.Header.Caption = "Zusatztext 1"
                            grid_column.Width = 200
                            grid_column.Header.Appearance.TextHAlign = HAlign.Left
                            grid_column.CellAppearance.TextHAlign = HAlign.Left
                            grid_column.Header.Appearance.BackColor = HeaderFarbe
                            grid_column.CellAppearance.ForeColor = FontColor
                            grid_column.Level = 0
                        Case "ad_text2"
                            grid_column.Header.Caption = "Zusatztext 2"
                            grid_column.Width = 200
                            grid_column.Header.Appearance.TextHAlign = HAlign.Left
                            grid_column.CellAppearance.TextHAlign = HAlign.Left
                            grid_column.Header.Appearance.BackColor = HeaderFarbe
                            grid_column.CellAppearance.ForeColor = FontColor
                            grid_column.Level = 0
                        Case "ad_text3"
                            grid_column.Header.Caption = "Zusatztext 3"
                            grid_column.Width = 200
                            grid_column.Header.Appearance.TextHAlign = HAlign.Left
                            grid_column.CellAppearance.TextHAlign = HAlign.Left
                            grid_column.Header.Appearance.BackColor = HeaderFarbe
                            grid_column.CellAppearance.ForeColor = FontColor
                            grid_column.Level = 0

                        ' Any column not named above is hidden and also excluded from the column
                        ' chooser, so the user cannot bring it back through the grid UI.
                        Case Else
                            grid_column.Hidden = True
                            grid_column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                    End Select

                End While

                ' Counts up from 0 and gives each visible column the next display slot, so the
                ' order below does not depend on the data source's column order.
                Dim position_col As Integer = 0

                ' NUMMER is looked up without its own Try. If that column is missing, the outer
                ' Catch reports the error and the rest of the handler, including Show, does not
                ' run.
                e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = position_col
                position_col = position_col + 1

                ' Each optional column takes a slot only when its menu item is checked, mirroring
                ' the hide logic in the loop. Example: with only STATUS and KUBEZ2 checked, NUMMER
                ' gets 0, STATUS 1, KUBEZ1 2 and KUBEZ2 3, and AD_TEXT1 to AD_TEXT3 get 4 to 6.
                If tsm_STATUS.Checked Then
                    e.Layout.Bands(0).Columns("STATUS").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                End If

                ' KUBEZ1 always takes the next slot, like NUMMER, because it is never hidden.
                e.Layout.Bands(0).Columns("KUBEZ1").Header.VisiblePosition = position_col
                position_col = position_col + 1

                If tsm_KUBEZ2.Checked Then
                    e.Layout.Bands(0).Columns("KUBEZ2").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                End If
                If tsm_KUBEZ3.Checked Then
                    e.Layout.Bands(0).Columns("KUBEZ3").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                End If
                If tsm_BAUHERR.Checked Then
                    e.Layout.Bands(0).Columns("BAUHERR").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                End If
                If tsm_PLANER.Checked Then
                    e.Layout.Bands(0).Columns("PLANER").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                End If
                If tsm_KALKULATOR.Checked Then
                    e.Layout.Bands(0).Columns("KALKULATOR").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                End If
                If tsm_KALKULIERT.Checked Then
                    e.Layout.Bands(0).Columns("ASUMME").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                End If
                If tsm_SUBMISSION.Checked Then
                    e.Layout.Bands(0).Columns("SUBMISSION").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                End If
                If tsm_UHRZEIT.Checked Then
                    e.Layout.Bands(0).Columns("UHR").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                End If
                If tsm_KOSTENSTELLE.Checked Then
                    e.Layout.Bands(0).Columns("KOSTENSTELLE").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                End If
                If tsm_GRUPPE.Checked Then
                    e.Layout.Bands(0).Columns("GRUPPE").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                End If
                If tsm_DAT_ANL.Checked Then
                    e.Layout.Bands(0).Columns("ANLAGE").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                End If
                If tsm_KUERZEL.Checked Then
                    e.Layout.Bands(0).Columns("KUERZEL").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                End If
                If tsm_LOESCHSPERRE.Checked Then
                    e.Layout.Bands(0).Columns("LOSP").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                End If

                ' The additional text columns come last. If one of them is missing, the exception
                ' skips the ones after it, while earlier positions are kept.
                Try
                    e.Layout.Bands(0).Columns("AD_TEXT1").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                    e.Layout.Bands(0).Columns("AD_TEXT2").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                    e.Layout.Bands(0).Columns("AD_TEXT3").Header.VisiblePosition = position_col
                    position_col = position_col + 1
                Catch ex As Exception

                End Try

            End With

        Catch ex As Exception
            ' The exception and the current stack trace are handed to Fehlermeldung, and the
            ' handler ends. Zebra active-row colours, layout loading, status reset, Show and
            ' translation are then all skipped.
            Dim MyStack As New StackTrace
            Dim Fehler As New Fehlermeldung(MyStack, ex, False, "")
            ' Leaving here keeps a half-configured grid from being shown.
            Exit Sub
        End Try

        '------------- ZEBRASTREIFEN --------
        If ZEBRA_EIN Then
            ' Active-row colours are set only in zebra mode, using AKT_ZEILE_V for the text and
            ' AKT_ZEILE_H for the background.
            Try
                ' Applied to every band, not just band 0 as in the column setup.
                For Each uwb In PRANZ.DisplayLayout.Bands
                    With uwb.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim MyStack As New StackTrace
                Dim Fehler As New Fehlermeldung(MyStack, ex, False, "")
                ' A failure here also skips layout loading, the status reset, Show and
                ' translation.
                Exit Sub
            End Try
        End If
        '--------------------------------

        If PRANZ.iBSLayoutVerwalten Then

            ' Runs after all the settings above, so whatever the managed layout applies comes on
            ' top of the widths, positions and visibility set in this handler.
            PRANZ.iBSLayoutLaden()

        End If

        ' Clears the status text through the base form once the grid setup is complete.
        MyBase.iBS_SetStatusText("")

        ' Repaints the form before the grid is made visible.
        Me.Refresh()

        ' Anzeige des Grids aktivieren
        PRANZ.Show()

        ' Translation runs last, after every caption and tooltip above has been set.
        iBSTranslate.iBSTranslateGrid(PRANZ)

    End Sub

End Class
