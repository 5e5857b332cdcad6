' Sets up the positions grid OZANZ on the KABOP220 form each time the grid raises
' InitializeLayout, and shows it when the work completes. The handler reads form state it does not
' write: the zebra flag, the font-size menu entries, HITS, the row height and several colour
' fields. It then styles band 0, captions and orders its visible columns, and attaches footer sums
' drawn from hidden numeric companion columns. Next it colours the active row in zebra mode and
' highlights total and typed rows by walking the top-level rows. The saved user layout is loaded
' only after all of these defaults, so it can override them.
Imports Microsoft.VisualBasic.CompilerServices
Imports GL
Imports System.Math
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid


Partial Class KABOP220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' Runs when the grid is bound and its layout initialised. It sets up band 0 in a fixed order:
    ''' styling, column captions and visibility, column order, footer sums, row highlighting, then
    ''' the saved layout and Show. An exception in the first two blocks reports the error and
    ''' returns, which skips everything after it.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        ' Refresh paints the status text before the layout work, which runs on the UI thread,
        ' starts.
        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        Me.Refresh()
        ' In zebra mode iBSuGrid_InitFarben supplies the alternating colours. The per-column
        ' ForeColor/BackColor assignments below are therefore applied only when zebra mode is off,
        ' so they do not override the stripes.
        If ZEBRA_EIN Then
            ' The grid is passed with two pairs of POANZ colour fields. Which pair is used for
            ' which rows is decided inside iBSuGrid_InitFarben.
            iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' These border and alignment overrides are set only outside zebra mode. In zebra mode
            ' the grid keeps whatever iBSuGrid_InitFarben leaves in place.
            OZANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        ' The Try covers the band setup, column loop, ordering and summaries. Row highlighting
        ' further down lies outside it and has no catch of its own.
        Try
            ' A single level and one group whose header is hidden. Every column is placed in group
            ' T1 with Level 0, so all columns appear side by side in one row.
            With e.Layout.Bands(0)
                .LevelCount = 1
                ' Clearing first means a repeated InitializeLayout starts from an empty group
                ' list, so T1 ends up as the only group.
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                ' Hiding the group-by box removes the area where headers would be dragged to group
                ' rows, so the list stays flat.
                e.Layout.GroupByBox.Hidden = True
                ' The grid scales all columns to fill its width. The Width values below therefore
                ' act as relative proportions rather than exact pixel sizes.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                ' Blank rows fill the space below the last data row.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' The row selector column on the left carries the running row number and the
                ' header image set below.
                e.Layout.Override.RowSelectors = DefaultableBoolean.True 'Zeilen-Kopfspalte Gesamt
                ' Row selectors show a running number based on the row index.
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex 'Zeilenummerierung - RowIndex = je fortlaufende Nummer
                ' Default header style and standard selector style leave the look of the selector
                ' column to the grid's own theme.
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard

                ' The image shown in the row selector header comes from the project resource
                ' docs_32.
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                ' A silver background sets the numbered selector column apart from the data cells.
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' At most one row can be selected at a time.
                e.Layout.Override.MaxSelectedRows = 1
                ' The ink button is offered only when the system provides ink input, so on
                ' ordinary machines no extra button appears.
                e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable

                ' The same border thickness is used for the active cell and for the selection
                ' overlay below.
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                ' The dark blue border, together with blue text in that column's header and that
                ' row's selector, marks the active cell at both edges of the grid.
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                ' The selection overlay uses the same dark blue border as the active cell, so a
                ' selected row and the active cell look alike.
                OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                ' The overlay is filled with the system highlight colour, so it follows the
                ' Windows colour scheme.
                OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight 'hell blau system

                ' Hot tracking colours the cell under the mouse pointer dark blue on light blue.
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue 'hell blau

                ' All rows start at the height held in ozanz_zh.
                OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

                ' The cell font size comes from the first checked menu entry between 9 and 12
                ' points. If none is checked, it falls back to 8. The footer sums stay at 9 points
                ' regardless of this choice.
                If tsm_09.Checked Then
                    OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                ElseIf tsm_10.Checked Then
                    OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                ElseIf tsm_11.Checked Then
                    OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                ElseIf tsm_12.Checked Then
                    OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                Else
                    ' Because ElseIf stops at the first match, checking both tsm_10 and tsm_12
                    ' gives 10 points, and checking none of them gives 8.
                    OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                End If
                ' Two header lines are needed because several captions contain vbCrLf.
                .ColHeaderLines = 2
                ' The group header line count matches the column headers. With GroupHeadersVisible
                ' False the T1 header is not drawn.
                .GroupHeaderLines = 2

                ' Every column starts read-only and joins group T1. The key is compared in lower
                ' case, so the data source may use any casing. Any column not listed below is
                ' hidden. That includes the numeric N columns used for the footer sums and the TYP
                ' column read during row highlighting.
                Dim spaltenenum = .Columns.GetEnumerator()
                ' The loop visits every column of band 0, including columns the data source adds
                ' beyond the ones named in the Select.
                Do While spaltenenum.MoveNext
                    With spaltenenum.Current

                        ' Cases that set NoEdit again only restate this default. VAME and EP_ZIEL
                        ' replace it with AllowEdit.
                        .CellActivation = Activation.NoEdit
                        ' Hidden columns are assigned to T1 as well, so every column of the band
                        ' belongs to the one group.
                        .Group = e.Layout.Bands(0).Groups("T1")

                        Select Case .Key.ToLower
                            Case "droz"
                                ' The caption's second line shows the value of HITS.
                                .Header.Caption = "Position" & vbCrLf & "[" & HITS & "]"
                                ' DROZ is the second widest share after KURZ. Under
                                ' ResizeAllColumns its 70 is weighed against the 1070 total of all
                                ' listed widths.
                                .Width = 70
                                .Header.Appearance.TextHAlign = HAlign.Center
                                ' Every listed case repeats HeaderFarbe and a bold header, so all
                                ' visible headers share one look.
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True

                                ' Position numbers are aligned left like text, while the quantity
                                ' and money columns further on are aligned right.
                                .CellAppearance.TextHAlign = HAlign.Left
                                If Not ZEBRA_EIN Then
                                    ' Outside zebra mode every listed column gets the same
                                    ' OZANZ_FARBE_V foreground and OZANZ_FARBE_H background pair.
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If

                                ' Row filtering is offered only on ME and KURZ; every other column
                                ' has it switched off.
                                .AllowRowFiltering = DefaultableBoolean.False

                                ' Level 0 is the only level, given LevelCount 1, so the column
                                ' sits in the single row of the group.
                                .Level = 0
                                .TabStop = False
                            ' The LV quantity is shown read-only and aligned right, next to the
                            ' editable VA quantity.
                            Case "lvme"
                                .Header.Caption = "LV Menge"
                                .Width = 50
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "LV Menge"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True

                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = DefaultableBoolean.False
                                ' Restates the loop default, so LVME stays read-only even though
                                ' it is a tab stop.
                                .CellActivation = Activation.NoEdit

                                .Level = 0
                                ' Only LVME and VAME are tab stops, so Tab moves between the two
                                ' quantity columns. It skips EP_ZIEL, even though that column is
                                ' editable.
                                .TabStop = True
                            ' The VA quantity is the only quantity the user can change in the
                            ' grid.
                            Case "vame"
                                .Header.Caption = "VA Menge"
                                .Width = 50
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "VA Menge"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True

                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                ' VAME and EP_ZIEL are the only columns set to AllowEdit. All
                                ' other columns keep the NoEdit set at the top of the loop.
                                .CellActivation = Activation.AllowEdit

                                .Level = 0
                                .TabStop = True
                            ' The unit column is the narrowest at 20, since it holds only a short
                            ' unit code.
                            Case "me"
                                .Header.Caption = "ME"
                                .Width = 20
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "Mengeneinheit"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True


                                .CellAppearance.TextHAlign = HAlign.Left
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                ' Filtering on the unit lets the positions be narrowed by quantity
                                ' unit.
                                .AllowRowFiltering = DefaultableBoolean.True
                                .CellActivation = Activation.NoEdit

                                .Level = 0
                                .TabStop = False
                            ' KURZ is also read by the highlighting loop below, which searches it
                            ' for the total marker. The key must stay present even when the
                            ' caption or width changes.
                            Case "kurz"
                                .Header.Caption = "Kurztext"
                                ' Example: all listed widths add up to 1070, so KURZ's 130 takes
                                ' roughly 12 percent of the grid width after autofit.
                                .Width = 130
                                ' Unlike the other headers, this one is aligned left, matching the
                                ' left-aligned short text beneath it.
                                .Header.Appearance.TextHAlign = HAlign.Left
                                .Header.ToolTipText = "Kurztext"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True


                                .CellAppearance.TextHAlign = HAlign.Left
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.True
                                .CellActivation = Activation.NoEdit

                                .Level = 0
                                .TabStop = False
                            ' The caption's second line, in brackets, separates the calculated
                            ' unit price from the offer or target price next to it.
                            Case "ep_kalk"
                                .Header.Caption = "EP €" & vbCrLf & "[Kalk.]"
                                .Width = 60
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "EP [Kalkuliert]"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True


                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .CellActivation = Activation.NoEdit

                                .Level = 0
                                .TabStop = False
                            ' The offer or target unit price is one of the two columns the user
                            ' can edit.
                            Case "ep_ziel"
                                .Header.Caption = "EP €" & vbCrLf & "[Angebot|Ziel]"
                                .Width = 60
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "EP [Angebot] bzw. Ziel-EP"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True


                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .CellActivation = Activation.AllowEdit

                                .Level = 0
                                ' As a non-tab-stop editable column, EP_ZIEL is entered by
                                ' clicking its cell.
                                .TabStop = False
                            ' The key contains a hyphen and is matched literally. The ordering
                            ' below looks it up with the same spelling in upper case.
                            Case "ziel-kalk"
                                .Header.Caption = "Differenz" & vbCrLf & "[Ziel - Kalk.]"
                                .Width = 60
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "Differenz: Ziel-EP - EP Kalk."
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True


                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                ' No CellActivation is set in this case, so ZIEL-KALK keeps the
                                ' NoEdit assigned at the top of the loop.
                                .AllowRowFiltering = DefaultableBoolean.False

                                .Level = 0
                                .TabStop = False
                            ' The visible allocation column shows the row values. Its footer total
                            ' is computed from the hidden UML_NEG_LVN column.
                            Case "uml_neg_lv"
                                .Header.Caption = "Negative" & vbCrLf & "Umlage LV"
                                .Width = 60
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "Negative Umlage LV"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True


                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False

                                .Level = 0
                                .TabStop = False
                            ' The footer total under this column is computed from the hidden
                            ' UML_POS_LVN column.
                            Case "uml_pos_lv"
                                .Header.Caption = "Positive" & vbCrLf & "Umlage LV"
                                .Width = 60
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "Positive Umlage LV"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True


                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False

                                .Level = 0
                                .TabStop = False
                            ' The footer total under this column is computed from the hidden
                            ' UML_NEG_VAN column.
                            Case "uml_neg_va"
                                .Header.Caption = "Negative" & vbCrLf & "Umlage VA"
                                .Width = 60
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "Negative Umlage VA"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True


                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False

                                .Level = 0
                                .TabStop = False
                            ' The footer total under this column is computed from the hidden
                            ' UML_POS_VAN column.
                            Case "uml_pos_va"
                                .Header.Caption = "Positive" & vbCrLf & "Umlage VA"
                                .Width = 60
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "Positive Umlage VA"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True


                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False

                                .Level = 0
                                .TabStop = False
                            ' The offer difference for the LV gets its footer total from
                            ' ANG_DIF_LVN.
                            Case "ang_dif_lv"
                                .Header.Caption = "Angebots" & vbCrLf & "Differenz LV"
                                .Width = 60
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "Angebotsdifferenz LV"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True


                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False

                                .Level = 0
                                .TabStop = False

                            ' The calculated total price gets its footer total from GP_KALKN.
                            Case "gp_kalk"
                                .Header.Caption = "GP" & vbCrLf & "Kalkuliert"
                                .Width = 60
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "GP Kalkuliert"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True


                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False

                                .Level = 0
                                .TabStop = False
                            ' The offer total price gets its footer total from GP_ZIELN.
                            Case "gp_ziel"
                                .Header.Caption = "GP" & vbCrLf & "Angebot"
                                .Width = 60
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "GP Angebot"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True


                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False

                                .Level = 0
                                .TabStop = False
                            ' This caption has a single line, so the second of the two header
                            ' lines stays empty for GP_VA.
                            Case "gp_va"
                                .Header.Caption = "GP [VA]"
                                .Width = 60
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "GP VA"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True


                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False

                                .Level = 0
                                .TabStop = False
                            ' The offer difference for the VA gets its footer total from
                            ' ANG_DIF_VAN.
                            Case "ang_dif_va"
                                .Header.Caption = "Angebots" & vbCrLf & "Differenz VA"
                                .Width = 60
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "Angebotsdifferenz VA"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True


                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False

                                .Level = 0
                                .TabStop = False

                            Case "part"
                                ' The caption letters are stacked on the two header lines, so the
                                ' header fits the narrow width of 30.
                                .Header.Caption = "P" & vbCrLf & "A"
                                .Width = 30
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = "Positionsart"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True


                                .CellAppearance.TextHAlign = HAlign.Center
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False

                                .Level = 0
                                .TabStop = False

                            Case Else
                                ' Hidden columns stay in the band, so their cells can still be
                                ' read in code and summed in the footer.
                                .Hidden = True

                        End Select
                    End With
                Loop

                'Spalten sortieren
                Dim i = 0

                ' Visible positions are numbered consecutively from 0 in the order of these calls.
                ' Each key must exist in the band, or the lookup throws and the catch below ends
                ' the handler.
                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = i
                ' Each increment moves the next column one place to the right.
                i += 1
                e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("VAME").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("EP_KALK").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("EP_ZIEL").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("ZIEL-KALK").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("UML_NEG_LV").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("UML_POS_LV").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("UML_NEG_VA").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("UML_POS_VA").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("ANG_DIF_LV").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("GP_KALK").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("GP_ZIEL").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("GP_VA").Header.VisiblePosition = i
                i += 1
                e.Layout.Bands(0).Columns("ANG_DIF_VA").Header.VisiblePosition = i
                i += 1
                ' PART receives position 17, making it the 18th and last of the ordered visible
                ' columns.
                e.Layout.Bands(0).Columns("PART").Header.VisiblePosition = i
                i += 1

                'Summenformatierung in der Fußzeile
                e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
                ' Without a caption, the bottom footer holds only the sum values, each under its
                ' own column.
                e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
                ' Leaves a gap of 5 below the footer row.
                e.Layout.Override.SummaryFooterSpacingAfter = 5

                ' The pink footer with a black border sets the totals apart from the data rows and
                ' the blank filler rows.
                e.Layout.Override.SummaryFooterAppearance.BorderColor = Color.Black
                e.Layout.Override.SummaryFooterAppearance.BackColor = Color.LightPink

                ' The variables start as Nothing so that either branch of the If below can assign
                ' them.
                Dim summe_vor1 As SummarySettings = Nothing
                Dim summe_vor2 As SummarySettings = Nothing
                Dim summe_vor3 As SummarySettings = Nothing
                Dim summe_vor4 As SummarySettings = Nothing
                Dim summe_vor5 As SummarySettings = Nothing
                Dim summe_vor6 As SummarySettings = Nothing

                Dim summe_nach1 As SummarySettings = Nothing
                Dim summe_nach2 As SummarySettings = Nothing
                Dim summe_nach3 As SummarySettings = Nothing

                ' Footer sums are added only while the band has none, so running this handler
                ' again does not add a second set of totals. Each sum is taken over the hidden
                ' column whose key ends in N and is drawn under its visible counterpart through
                ' SummaryPositionColumn. Renaming either column of a pair breaks that total.
                If .Summaries.Count = 0 Then
                    ' SummaryType.Sum adds up the values of the hidden column across the band's
                    ' rows.
                    summe_vor1 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("UML_NEG_LVN"))
                    ' Group separators, two decimals and at least one integer digit. With a German
                    ' culture, 1234567.5 shows as 1.234.567,50 and zero shows as 0,00.
                    summe_vor1.DisplayFormat = "{0:###,###,##0.00}"
                    summe_vor1.Appearance.TextHAlign = HAlign.Right
                    summe_vor1.Appearance.TextVAlign = VAlign.Middle
                    summe_vor1.Appearance.FontData.Bold = DefaultableBoolean.True
                    summe_vor1.Tag = ""
                    summe_vor1.SummaryPositionColumn = e.Layout.Bands(0).Columns("UML_NEG_LV")
                    ' This size is fixed, whatever font size the cell menu selects.
                    summe_vor1.Appearance.FontData.SizeInPoints = 9

                    ' Example: two rows with UML_POS_LVN values 100.5 and 200 give a footer sum of
                    ' 300.5. A German culture shows it as 300,50 under UML_POS_LV.
                    summe_vor2 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("UML_POS_LVN"))
                    summe_vor2.DisplayFormat = "{0:###,###,##0.00}"
                    summe_vor2.Appearance.TextHAlign = HAlign.Right
                    summe_vor2.Appearance.TextVAlign = VAlign.Middle
                    summe_vor2.Appearance.FontData.Bold = DefaultableBoolean.True
                    summe_vor2.Tag = ""
                    summe_vor2.SummaryPositionColumn = e.Layout.Bands(0).Columns("UML_POS_LV")
                    summe_vor2.Appearance.FontData.SizeInPoints = 9

                    summe_vor3 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("UML_NEG_VAN"))
                    summe_vor3.DisplayFormat = "{0:###,###,##0.00}"
                    summe_vor3.Appearance.TextHAlign = HAlign.Right
                    summe_vor3.Appearance.TextVAlign = VAlign.Middle
                    summe_vor3.Appearance.FontData.Bold = DefaultableBoolean.True
                    summe_vor3.Tag = ""
                    summe_vor3.SummaryPositionColumn = e.Layout.Bands(0).Columns("UML_NEG_VA")
                    summe_vor3.Appearance.FontData.SizeInPoints = 9

                    summe_vor4 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("UML_POS_VAN"))
                    summe_vor4.DisplayFormat = "{0:###,###,##0.00}"
                    summe_vor4.Appearance.TextHAlign = HAlign.Right
                    summe_vor4.Appearance.TextVAlign = VAlign.Middle
                    summe_vor4.Appearance.FontData.Bold = DefaultableBoolean.True
                    summe_vor4.Tag = ""
                    summe_vor4.SummaryPositionColumn = e.Layout.Bands(0).Columns("UML_POS_VA")
                    summe_vor4.Appearance.FontData.SizeInPoints = 9

                    summe_vor5 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("ANG_DIF_LVN"))
                    summe_vor5.DisplayFormat = "{0:###,###,##0.00}"
                    summe_vor5.Appearance.TextHAlign = HAlign.Right
                    summe_vor5.Appearance.TextVAlign = VAlign.Middle
                    summe_vor5.Appearance.FontData.Bold = DefaultableBoolean.True
                    summe_vor5.Tag = ""
                    summe_vor5.SummaryPositionColumn = e.Layout.Bands(0).Columns("ANG_DIF_LV")
                    summe_vor5.Appearance.FontData.SizeInPoints = 9

                    ' The summe_nach variables cover the three total-price columns, while the
                    ' summe_vor variables cover the allocation and difference columns.
                    summe_nach1 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("GP_KALKN"))
                    summe_nach1.DisplayFormat = "{0:###,###,##0.00}"
                    summe_nach1.Appearance.TextHAlign = HAlign.Right
                    summe_nach1.Appearance.TextVAlign = VAlign.Middle
                    summe_nach1.Appearance.FontData.Bold = DefaultableBoolean.True
                    summe_nach1.Tag = ""
                    summe_nach1.SummaryPositionColumn = e.Layout.Bands(0).Columns("GP_KALK")
                    summe_nach1.Appearance.FontData.SizeInPoints = 9

                    summe_nach2 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("GP_ZIELN"))
                    summe_nach2.DisplayFormat = "{0:###,###,##0.00}"
                    summe_nach2.Appearance.TextHAlign = HAlign.Right
                    summe_nach2.Appearance.TextVAlign = VAlign.Middle
                    summe_nach2.Appearance.FontData.Bold = DefaultableBoolean.True
                    summe_nach2.Tag = ""
                    summe_nach2.SummaryPositionColumn = e.Layout.Bands(0).Columns("GP_ZIEL")
                    summe_nach2.Appearance.FontData.SizeInPoints = 9

                    summe_nach3 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("GP_VAN"))
                    summe_nach3.DisplayFormat = "{0:###,###,##0.00}"
                    summe_nach3.Appearance.TextHAlign = HAlign.Right
                    summe_nach3.Appearance.TextVAlign = VAlign.Middle
                    summe_nach3.Appearance.FontData.Bold = DefaultableBoolean.True
                    summe_nach3.Tag = ""
                    summe_nach3.SummaryPositionColumn = e.Layout.Bands(0).Columns("GP_VA")
                    summe_nach3.Appearance.FontData.SizeInPoints = 9

                    ' Placement comes from SummaryPositionColumn, not from the order of Add, so
                    ' this sum, added last, still appears under ANG_DIF_VA.
                    summe_vor6 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("ANG_DIF_VAN"))
                    summe_vor6.DisplayFormat = "{0:###,###,##0.00}"
                    summe_vor6.Appearance.TextHAlign = HAlign.Right
                    summe_vor6.Appearance.TextVAlign = VAlign.Middle
                    summe_vor6.Appearance.FontData.Bold = DefaultableBoolean.True
                    summe_vor6.Tag = ""
                    summe_vor6.SummaryPositionColumn = e.Layout.Bands(0).Columns("ANG_DIF_VA")
                    summe_vor6.Appearance.FontData.SizeInPoints = 9

                Else
                    ' When summaries already exist, none are added or restyled here. These
                    ' variables only reference the first existing summary.
                    summe_vor1 = .Summaries(0)
                    summe_vor2 = .Summaries(0)
                    summe_vor3 = .Summaries(0)
                    summe_vor4 = .Summaries(0)
                    summe_vor5 = .Summaries(0)

                    summe_nach1 = .Summaries(0)
                    summe_nach2 = .Summaries(0)
                    summe_nach3 = .Summaries(0)
                    summe_vor6 = .Summaries(0)

                End If
            End With
        Catch ex As Exception
            ' Any exception above, for example from Columns("...") with a key the bound data
            ' lacks, is reported through GL.Fehlermeldung. The handler then returns, so row
            ' highlighting, layout loading and Show are skipped.
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Exit Sub
        End Try

        ' Active-row colours are applied only in zebra mode. They are set on every band's
        ' Override, not only band 0.
        If ZEBRA_EIN Then
            Try
                ' The enumerator covers every band in the display layout, including child bands,
                ' if the data has any.
                Dim band_enum As BandEnumerator = OZANZ.DisplayLayout.Bands.GetEnumerator()
                Do While band_enum.MoveNext()
                    With band_enum.Current.Override
                        ' AKT_ZEILE_V is used as the text colour and AKT_ZEILE_H as the background
                        ' colour of the active row.
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Loop

            Catch ex As Exception
                ' A failure here is reported the same way and also skips row highlighting, layout
                ' loading and Show.
                Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                Exit Sub
            End Try
        End If

        ' Highlighting runs over the top-level rows. A KURZ text containing "***Gesamtsumm" takes
        ' precedence, followed by TYP "S"; both get the bold highlight colours. TYP "T" rows are
        ' only made bold. Rows matching none of these keep the grid defaults.
        Dim rows_enum As RowEnumerator = OZANZ.Rows.GetEnumerator()
        Do While rows_enum.MoveNext()
            With rows_enum.Current
                ' IndexOf matches the marker anywhere in the trimmed text and is case-sensitive,
                ' so a different casing of the marker is not highlighted.
                If Not iBSStr(.Cells("KURZ").Value()).Trim().IndexOf("***Gesamtsumm") < 0 Then
                    .Appearance.FontData.Bold = DefaultableBoolean.True
                    .Appearance.ForeColor = FARBE_WIF_V
                    .Appearance.BackColor = FARBE_WIF_H
                ElseIf iBSStr(.Cells("TYP").Value()).Trim() = "S" Then
                    .Appearance.FontData.Bold = DefaultableBoolean.True
                    .Appearance.ForeColor = FARBE_WIF_V
                    .Appearance.BackColor = FARBE_WIF_H
                ElseIf iBSStr(.Cells("TYP").Value()).Trim() = "T" Then
                    ' T rows are made bold but keep their normal colours, unlike the S rows and
                    ' total rows above.
                    .Appearance.FontData.Bold = DefaultableBoolean.True
                End If
            End With
        Loop
        ' The saved layout is loaded after all defaults above have been applied, so when
        ' telleRioLayoutVerwalten returns True the stored settings take precedence over them.
        If OZANZ.iBSLayoutVerwalten() Then
            ' iBSLayoutLaden runs last, so stored column settings can replace the widths,
            ' positions and visibility set earlier in this handler.
            OZANZ.iBSLayoutLaden()
        End If

        ' The grid is shown only after its layout and highlighting are complete.
        OZANZ.Show()
    End Sub
#End Region
End Class
