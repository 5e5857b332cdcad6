' Configures the grid OZANZ each time its layout is initialized, building one of three column sets
' chosen by the form-level value ausgabeart: "PO", "PV", or any other value. Each branch resets
' band 0 to one hidden group T1 and sets the shared selection, font and highlight options. It then
' walks every column to set caption, width, alignment, format and edit rights, hides the columns
' it does not name, and fixes the visible order. The PO branch then tints individual rows, and the
' last branch adds either KASU row styling or footer sums. After the branch, active-row colors are
' set when ZEBRA_EIN is on, a managed layout may be loaded, and the grid is passed to the
' translation step; an exception reported through GL.Fehlermeldung returns before these final
' steps.
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Public Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "OZANZ"

    ''' <summary>
    ''' Runs whenever OZANZ raises InitializeLayout, which the grid does when a data source is bound
    ''' or its layout is reset, so the body may run several times for one form. The steps are
    ''' written to be repeatable: the group collection is cleared before T1 is added, and footer
    ''' sums are only added when the band has none. Which columns get styled depends on the keys the
    ''' bound data supplies. Keys used in the VisiblePosition lookups but absent from the data make
    ''' those lookups throw.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

        ' The status text is set before the long configuration work. Me.Refresh repaints the form
        ' synchronously, so the message is visible while this handler keeps the UI thread busy;
        ' without it, the text might only appear after the handler returns.
        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        Me.Refresh()

        ' ZEBRA_EIN selects between two color schemes. When it is on, the four color values go to
        ' iBSuGrid_InitFarben, and every per-column color assignment below is skipped by its If
        ' ZEBRA_EIN = False guard, so column colors do not overwrite that scheme. When it is off,
        ' columns get OZANZ_FARBE_V/H, or TLANZ_FARBE_V/H for MARK, together with the borders set
        ' here.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Solid cell and row borders and vertically centered cell text are only set on this
            ' non-ZEBRA_EIN path; the ZEBRA_EIN path in this handler does not set these three
            ' properties itself.
            OZANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        ' ausgabeart picks the column set: "PO" and "PV" get their own branches, and every other
        ' value, including an empty one, falls to the last branch. All three share the same shape:
        ' group T1, common overrides, a per-column Select Case, then fixed visible positions. A
        ' change to a shared setting therefore usually has to be made in all three places.
        If ausgabeart = "PO" Then

            ' Any exception inside this branch is handed to GL.Fehlermeldung, and the handler
            ' returns at once. That also skips the active-row colors, the optional layout load and
            ' the translation at the end of the method. A column key absent from the band in the
            ' Columns(...) lookups below is one way to get here.
            Try

                With e.Layout.Bands(0)

                    ' One row level per band. Every handled column is put on Level 0 below, which
                    ' is the only valid level when LevelCount is 1.
                    .LevelCount = 1

                    ' Clearing first means each run ends with exactly one group, T1, even when
                    ' InitializeLayout fires again on a grid that already has it. T1 must exist
                    ' before the column loop, because every column is assigned to it there. Its
                    ' header is hidden, so the group only serves as a container for column
                    ' placement.
                    .Groups.Clear()
                    .GroupHeadersVisible = False

                    .Groups.Add("T1")

                    ' With ExternalSortMulti, a header click only updates the sort indicators,
                    ' possibly on several columns, and raises the sort events. The grid does not
                    ' reorder the rows itself, so any sorting must come from the code handling
                    ' those events or from the data source.
                    .Override.HeaderClickAction = HeaderClickAction.ExternalSortMulti


                    ' The group-by box is hidden, so rows cannot be grouped by dragging a header
                    ' into it. Together with the hidden group header, the band shows as one flat
                    ' list.
                    e.Layout.GroupByBox.Hidden = True




                    ' ResizeAllColumns scales every visible column so the total fits the grid
                    ' width, so the Width values set below act as proportions rather than fixed
                    ' sizes. Example from the PV branch: MARK 20, DROZ 70, LVME 60, DIMA 40, KURZ
                    ' 130 and PVAR 80 add up to 400. In a grid about 800 pixels wide, each column
                    ' is then drawn at roughly twice its set width.
                    e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                    ' Empty rows fill the area below the last data row, so a short or empty result
                    ' still shows a grid body instead of a blank area.
                    e.Layout.EmptyRowSettings.ShowEmptyRows = True

                    ' Rows cannot be deleted through the grid in this branch or in the PV branch.
                    ' The last branch does not set AllowDelete, so it keeps whatever value the
                    ' layout already has.
                    e.Layout.Override.AllowDelete = DefaultableBoolean.False

                    ' Zeilenselektoren ausblenden
                    e.Layout.Override.RowSelectors = DefaultableBoolean.False

                    ' Laufende Nummer ein/ausblenden pro Gruppe
                    e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex

                    'rowSelectorNumberStyle
                    e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                    ' The number style, header style, header image and back color of row selectors
                    ' only show where row selectors are displayed. RowSelectors is switched off
                    ' just above, so in this layout these settings have no visible effect unless
                    ' row selectors are turned back on later.
                    e.Layout.Override.RowSelectorStyle = HeaderStyle.Default
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                    e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                    '**************************************

                    ' Maximale Selektion verschiedener Zeilen (Tabellen)
                    e.Layout.Override.MaxSelectedRows = 9999

                    'Edit_Appearance

                    e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable
                    ' The active cell gets a dark blue border of width ActiveCellBorderThickness,
                    ' and its column header and row selector text turn blue. This keeps the
                    ' current cell visible while rows are selected in the overlay colors set next.
                    e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness

                    e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                    e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                    e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                    'Invers-Vordergrund/Hintergrund
                    '******************************
                    OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                    ' Selected rows are drawn with an overlay in the system highlight color and
                    ' framed in dark blue with BAR_Global.ActiveCellBorderThickness. The fill
                    ' therefore follows the Windows color scheme while the frame color stays
                    ' fixed.
                    OZANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                    OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                    ' ozanz_zh supplies the default height of every row, including the empty
                    ' filler rows shown below the data.
                    OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

                    'Invers-Vordergrund/Hintergrund
                    '******************************
                    OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    ' Hot tracking colors the cell under the mouse dark blue on light blue. This
                    ' is independent of the selection overlay and active-cell settings above.
                    OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                    ' Nur whole row anzeigen
                    e.Layout.Override.SelectTypeRow = SelectType.Extended
                    ' CellClickAction is assigned twice. The later CellSelect value is the one in
                    ' effect, so RowSelect here has no lasting effect. SelectTypeRow Extended
                    ' still lets a selection hold several rows, up to MaxSelectedRows.
                    e.Layout.Override.CellClickAction = CellClickAction.RowSelect

                    '' einfacher Klick in Spalte bewirkt ein abzuhakender Checkbox
                    e.Layout.Override.CellClickAction = CellClickAction.CellSelect


                    ' The cell font size follows the first checked menu item in the order tsm_09,
                    ' tsm_10, tsm_11, tsm_12, and falls back to 8 points when none is checked.
                    ' Example: with tsm_10 and tsm_12 both checked, the size is 10, because the
                    ' tsm_10 test is reached first.
                    If tsm_09.Checked = True Then
                        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9

                    ElseIf tsm_10.Checked = True Then
                        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10

                    ElseIf tsm_11.Checked = True Then
                        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11


                    ElseIf tsm_12.Checked = True Then
                        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12

                    Else
                        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8

                    End If


                    ' MARK (DEL/ADD)
                    .Columns("MARK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                    ' MARK is made a checkbox column before the loop, and the loop's mark case
                    ' then adds its caption, width, edit right and colors. Its Group and Level are
                    ' assigned again inside the loop with the same values.
                    .Columns("MARK").Group = .Groups("T1")
                    .Columns("MARK").Level = 0

                    'Spaltenüberschriften umbrechen
                    .ColHeaderLines = 2
                    ' Two header lines let captions built with vbNewLine show both parts, such as
                    ' the DROZ caption or "EP" over "[Ziel]". The last branch does not set this
                    ' and uses single-line captions only.
                    .GroupHeaderLines = 2
                    Dim s As String
                    Dim col As UltraGridColumn


                    ' Each column first gets NoEdit and group T1, and the Select Case then
                    ' overrides what its key needs. Only columns whose case sets
                    ' Activation.AllowEdit can therefore be edited; in this branch those are MARK
                    ' and VAME. Any key not listed falls to Case Else and is hidden.
                    Dim myEnum = .Columns.GetEnumerator
                    While myEnum.MoveNext()
                        col = myEnum.Current
                        col.CellActivation = Activation.NoEdit
                        col.Group = .Groups("T1")

                        ' Keys are compared in lowercase, so MARK, Mark and mark all reach the
                        ' same case. The Columns(...) lookups after the loop use the uppercase
                        ' spelling instead.
                        s = col.Key.ToLower

                        Select Case s

                            Case "mark"

                                ' The header shows only the centered opts_16 image and no text.
                                ' The cells are bold and left-aligned in a column 20 units wide.
                                col.Header.Caption = ""
                                col.Header.Appearance.Image = My.Resources.opts_16
                                col.Header.Appearance.ImageHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.ToolTipText = "Markieren | Demarkieren aller Positionen zum Löschen/Aufsummieren."
                                col.Header.Appearance.TextHAlign = HAlign.Center

                                col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                                col.Width = 20
                                ' Overrides the NoEdit set at the top of the loop, so the checkbox
                                ' can be toggled.
                                col.CellActivation = Activation.AllowEdit
                                col.CellAppearance.TextHAlign = HAlign.Left

                                ' MARK uses the TLANZ colors, while every other column in this
                                ' handler uses the OZANZ colors, so the checkbox column stands
                                ' apart when ZEBRA_EIN is off.
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                ' In this branch TabStop is True only for MARK and VAME, so Tab
                                ' moves between those two editable columns and skips all read-only
                                ' ones.
                                col.TabStop = True

                            Case "droz"

                                ' The caption shows the hit count and its three parts on the
                                ' second header line. Example: with HITS 12, Anz_Po 10, Anz_St 1
                                ' and Anz_HT 1, the header reads "Position" over "[12=10+1+1]".
                                ' The values are read only when this handler runs, so the caption
                                ' changes only when the layout is initialized again.
                                col.Header.Caption = "Position" & vbNewLine & "[" & HITS & "=" & Anz_Po & "+" & Anz_St & "+" & Anz_HT & "]"
                                col.Width = 70
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True

                                col.Header.ToolTipText = "Anzahl: [Σ=Positionen + Stufen + Hinweistextpositionen]"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False

                            ' LVME is right-aligned with three decimals. It is read-only here,
                            ' unlike VAME, which uses the same display pattern but can be edited.
                            Case "lvme"
                                col.Header.Caption = "LV Menge"
                                col.Width = 60
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False
                                ' The custom format groups thousands and always shows three
                                ' decimals, with separators taken from the current culture.
                                ' Example: 1234.5 shows as 1,234.500 under an invariant culture
                                ' and as 1.234,500 under a German one. 0 shows as 0.000 because of
                                ' the 0 placeholders around the point.
                                col.Format = "###,###,##0.000"

                            Case "dima"
                                col.Header.Caption = "ME"
                                col.Width = 40
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                ' In this branch, row filtering is allowed only on DIMA, KURZ,
                                ' PART, NANR, GEWE and NALA. It is switched off for every amount
                                ' and price column.
                                col.AllowRowFiltering = DefaultableBoolean.True

                                col.Level = 0
                                col.TabStop = False


                            Case "kurz"
                                ' KURZ is the widest column at 130, so after the proportional
                                ' auto-fit it keeps the largest share of the grid width. Its
                                ' header is left-aligned like its text, unlike the centered
                                ' headers of the other columns.
                                col.Header.Caption = "Kurztext"
                                col.Width = 130
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.True

                                col.Level = 0
                                col.TabStop = False

                            Case "part"
                                ' PART is shown as the "Art" column. After the loop, its value
                                ' also decides whether a row is tinted PeachPuff.
                                col.Header.Caption = "Art"
                                col.Width = 50
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Positionsart"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.True

                                col.Level = 0
                                col.TabStop = False

                            ' The EP and GP columns use two decimals with thousands grouping.
                            ' Example: 98765.4 shows as 98,765.40 under an invariant culture.
                            ' EPFA, further down, gets no Format and shows its raw value.
                            Case "epka"
                                col.Header.Caption = "EP" & vbNewLine & "[Kalkuliert]"
                                col.Width = 60
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False
                                col.Format = "###,###,##0.00"

                            Case "epzi"
                                col.Header.Caption = "EP" & vbNewLine & "[Ziel]"
                                col.Width = 60
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Fest- bzw. Ziel-EP"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False
                                col.Format = "###,###,##0.00"

                            ' GPLV, PROZ and GPVA only format values already present in the data.
                            ' The tooltip describes GPLV as LV quantity times the calculated or
                            ' target unit price, but no such product is computed in this handler.
                            Case "gplv"
                                col.Header.Caption = "GP €"
                                col.Width = 70
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "LV-Menge x kalk.EP oder x Ziel-EP"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False
                                col.Format = "###,###,##0.00"

                            ' Two decimals and no thousands grouping; # placeholders never cut
                            ' integer digits. Example: 5 shows as 5.00, 0.456 as 0.46 and 1234 as
                            ' 1234.00.
                            Case "proz"
                                col.Header.Caption = "%"
                                col.Width = 40
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "% Anteil an der Gesamtsumme"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False
                                col.Format = "##0.00"

                            ' VAME is the only editable numeric column in this branch. Format is
                            ' set twice, and the later "###,###,##0.000" replaces "N3", so the
                            ' display follows the custom pattern. Unlike the other handled
                            ' columns, VAME's Level is not assigned here.
                            Case "vame"
                                col.Header.Caption = "VA Menge"
                                col.Width = 60
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.Header.ToolTipText = "Voraussichtliche Ausführungsmenge"

                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True

                                col.Format = "N3"
                                ' The input mask allows an optional leading minus, up to nine
                                ' integer digits in three groups, and three decimals. An entry
                                ' like 1234567.125 fits, while a tenth integer digit cannot be
                                ' typed.
                                col.MaskInput = "-nnn,nnn,nnn.nnn"

                                col.CellActivation = Activation.AllowEdit
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.TabStop = True
                                col.Format = "###,###,##0.000"

                            ' GPVA sits between VAME and DILV in the visible order set below, so
                            ' the edited VA quantity, its price and the difference appear side by
                            ' side.
                            Case "gpva"
                                col.Header.Caption = "GP" & vbNewLine & "[VA Menge]"
                                col.Width = 70
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "LV-Menge x kalk.EP oder Festpreis"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.Level = 0
                                col.TabStop = False
                                col.Format = "###,###,##0.00"

                            ' DILV is the only amount column in this branch whose header is not
                            ' bold. Following the formula in its tooltip, a row with VA 12, LV 10
                            ' and EP 5 would show 60 - 50 = 10. The value comes from the bound
                            ' data, because this handler computes nothing.
                            Case "dilv"
                                col.Header.Caption = "Δ GP [VA] -" & vbNewLine & "LV [VA]"
                                col.Width = 50
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Δ = (VA x EP) - (LV x EP)"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False
                                col.Format = "###,###,##0.00"

                            ' GEST gets no Format, so hours appear as the data supplies them. GEST
                            ' and PROZ are the two visible columns, besides MARK, that the row
                            ' tinting after the loop leaves untouched.
                            Case "gest"
                                col.Header.Caption = "Σ h"
                                col.Width = 50
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Gesamtstunden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False

                            ' NANR, GEWE and NALA are narrow columns, 30 units each, at the right
                            ' end of the visible order, and all three allow row filtering.
                            Case "nanr"
                                col.Header.Caption = "Nachtrag-" & vbNewLine & "nummer"
                                col.Width = 30
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Nachtragsnummer"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.True

                                col.Level = 0
                                col.TabStop = False

                            Case "gewe"
                                col.Header.Caption = "GW"
                                col.Width = 30
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Gewerkenummer"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.True

                                col.Level = 0
                                col.TabStop = False

                            Case "nala"
                                col.Header.Caption = "NL"
                                col.Width = 30
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Nachlass(-) | Zulage(+) in %"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.True

                                col.Level = 0
                                col.TabStop = False

                            ' EPFA is placed before EPKA and EPZI in the visible order, although
                            ' it is handled last here. The order of the cases has no effect on
                            ' position; only the VisiblePosition assignments do. Unlike the other
                            ' two EP columns, EPFA has no Format.
                            Case "epfa"
                                col.Header.Caption = "EP" & vbNewLine & "[Faktura]"
                                col.Width = 60
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "EP Faktura (=Rechnungen)"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False
                            ' Every key not named above is hidden and kept out of the column
                            ' chooser. DRST is one such key, and the tinting loop below reads it.
                            ' Hidden columns still hold their values, so that loop can read them.
                            Case Else


                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                        End Select
                    End While

                    ' Positionsanordnung

                    Dim Icols As Integer = 0

                    ' Positions are assigned in ascending order from 0, which yields the sequence
                    ' exactly as listed, all within group T1. Every key here must exist in the
                    ' band; otherwise the lookup throws, and the branch's Catch ends the handler
                    ' before the row tinting.
                    e.Layout.Bands(0).Columns("MARK").Header.VisiblePosition = Icols                                                       ' 0
                    Icols += 1
                    e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("DIMA").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("PART").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("EPFA").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("EPKA").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("EPZI").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("GPLV").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("PROZ").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("VAME").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("GPVA").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("DILV").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("GEST").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("NANR").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("GEWE").Header.VisiblePosition = Icols
                    Icols += 1
                    e.Layout.Bands(0).Columns("NALA").Header.VisiblePosition = Icols
                    ' After the last step Icols is 18, one past NALA's position 17. The counter is
                    ' not used afterwards.
                    Icols += 1

                    '
                    'Farbgebung von Offsets in StLV
                    Dim r As UltraGridRow
                    ' Tinting runs over the rows bound when the layout is initialized; rows added
                    ' later are not visited by this loop. Cell-level appearance takes precedence
                    ' over the column's CellAppearance, so these colors win over OZANZ_FARBE_H.
                    For Each r In OZANZ.Rows

                        ' A non-empty PART turns the row's 15 listed cells PeachPuff. MARK, PROZ
                        ' and GEST keep their column colors.
                        If iBSStr(r.Cells("PART").Value) <> "" Then
                            r.Cells("DROZ").Appearance.BackColor = Color.PeachPuff
                            r.Cells("LVME").Appearance.BackColor = Color.PeachPuff
                            r.Cells("DIMA").Appearance.BackColor = Color.PeachPuff
                            r.Cells("KURZ").Appearance.BackColor = Color.PeachPuff
                            r.Cells("PART").Appearance.BackColor = Color.PeachPuff
                            r.Cells("EPFA").Appearance.BackColor = Color.PeachPuff
                            r.Cells("EPKA").Appearance.BackColor = Color.PeachPuff
                            r.Cells("EPZI").Appearance.BackColor = Color.PeachPuff
                            r.Cells("GPLV").Appearance.BackColor = Color.PeachPuff
                            r.Cells("VAME").Appearance.BackColor = Color.PeachPuff
                            r.Cells("GPVA").Appearance.BackColor = Color.PeachPuff
                            r.Cells("DILV").Appearance.BackColor = Color.PeachPuff
                            r.Cells("NANR").Appearance.BackColor = Color.PeachPuff
                            r.Cells("GEWE").Appearance.BackColor = Color.PeachPuff
                            r.Cells("NALA").Appearance.BackColor = Color.PeachPuff
                        End If

                        ' The DRST test runs after the PART test and paints the same 15 cells. So
                        ' when both values are non-empty, the row ends up MintCream. Example: PART
                        ' non-empty with DRST empty gives PeachPuff; both non-empty gives
                        ' MintCream; both empty leaves the column colors.
                        If iBSStr(r.Cells("DRST").Value) <> "" Then

                            r.Cells("DROZ").Appearance.BackColor = Color.MintCream
                            r.Cells("LVME").Appearance.BackColor = Color.MintCream
                            r.Cells("DIMA").Appearance.BackColor = Color.MintCream
                            r.Cells("KURZ").Appearance.BackColor = Color.MintCream
                            r.Cells("PART").Appearance.BackColor = Color.MintCream
                            r.Cells("EPFA").Appearance.BackColor = Color.MintCream
                            r.Cells("EPKA").Appearance.BackColor = Color.MintCream
                            r.Cells("EPZI").Appearance.BackColor = Color.MintCream
                            r.Cells("GPLV").Appearance.BackColor = Color.MintCream
                            r.Cells("VAME").Appearance.BackColor = Color.MintCream
                            r.Cells("GPVA").Appearance.BackColor = Color.MintCream
                            r.Cells("DILV").Appearance.BackColor = Color.MintCream
                            r.Cells("NANR").Appearance.BackColor = Color.MintCream
                            r.Cells("GEWE").Appearance.BackColor = Color.MintCream
                            r.Cells("NALA").Appearance.BackColor = Color.MintCream
                        End If

                    Next

                End With



            Catch ex As Exception
                ' The error report receives a fresh stack trace and the exception. Exit Sub then
                ' skips everything after the If chain, including the active-row colors, the layout
                ' load and the translation.
                Dim ff As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        ElseIf ausgabeart = "PV" Then
            ' The PV branch repeats the PO setup for a shorter column set. MARK, DROZ, LVME, DIMA,
            ' KURZ and PVAR stay visible, and only MARK is editable. There is no row tinting and
            ' no footer summary.
            Try
                With e.Layout.Bands(0)

                    .LevelCount = 1

                    .Groups.Clear()
                    .GroupHeadersVisible = False

                    .Groups.Add("T1")

                    .Override.HeaderClickAction = HeaderClickAction.ExternalSortMulti


                    e.Layout.GroupByBox.Hidden = True




                    e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                    e.Layout.EmptyRowSettings.ShowEmptyRows = True

                    e.Layout.Override.AllowDelete = DefaultableBoolean.False

                    ' Zeilenselektoren ausblenden
                    e.Layout.Override.RowSelectors = DefaultableBoolean.False

                    ' Laufende Nummer ein/ausblenden pro Gruppe
                    e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex

                    'rowSelectorNumberStyle
                    e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                    e.Layout.Override.RowSelectorStyle = HeaderStyle.Default
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                    e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                    '**************************************

                    ' Maximale Selektion verschiedener Zeilen (Tabellen)
                    e.Layout.Override.MaxSelectedRows = 9999

                    'Edit_Appearance

                    e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable
                    e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness

                    e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                    e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                    e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                    'Invers-Vordergrund/Hintergrund
                    '******************************
                    OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                    OZANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                    OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                    OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

                    'Invers-Vordergrund/Hintergrund
                    '******************************
                    OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                    ' Nur whole row anzeigen
                    e.Layout.Override.SelectTypeRow = SelectType.Extended
                    e.Layout.Override.CellClickAction = CellClickAction.RowSelect

                    '' einfacher Klick in Spalte bewirkt ein abzuhakender Checkbox
                    e.Layout.Override.CellClickAction = CellClickAction.CellSelect


                    If tsm_09.Checked = True Then
                        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9

                    ElseIf tsm_10.Checked = True Then
                        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10

                    ElseIf tsm_11.Checked = True Then
                        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11


                    ElseIf tsm_12.Checked = True Then
                        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12

                    Else
                        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8

                    End If


                    ' MARK (DEL/ADD)
                    .Columns("MARK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                    .Columns("MARK").Group = .Groups("T1")
                    .Columns("MARK").Level = 0

                    'Spaltenüberschriften umbrechen
                    .ColHeaderLines = 2
                    .GroupHeaderLines = 2
                    Dim s As String
                    Dim col As UltraGridColumn

                    Dim myEnum = .Columns.GetEnumerator
                    While myEnum.MoveNext()
                        col = myEnum.Current
                        col.CellActivation = Activation.NoEdit
                        col.Group = .Groups("T1")

                        s = col.Key.ToLower

                        Select Case s

                            Case "mark"

                                col.Header.Caption = ""
                                col.Header.Appearance.Image = My.Resources.opts_16
                                col.Header.Appearance.ImageHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.ToolTipText = "Markieren | Demarkieren aller Positionen zum Löschen/Aufsummieren."
                                col.Header.Appearance.TextHAlign = HAlign.Center

                                col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                                col.Width = 20
                                col.CellActivation = Activation.AllowEdit
                                col.CellAppearance.TextHAlign = HAlign.Left

                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = True

                            Case "droz"

                                ' Here the position caption shows only HITS, for example
                                ' "Position" over "[12]", without the breakdown used in the PO
                                ' branch.
                                col.Header.Caption = "Position" & vbNewLine & "[" & HITS & "]"
                                col.Width = 70
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True

                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"

                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False


                                col.Level = 0
                                col.TabStop = False

                            Case "lvme"
                                col.Header.Caption = "LV Menge"
                                col.Width = 60
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False
                                col.Format = "###,###,##0.000"

                            Case "dima"
                                col.Header.Caption = "ME"
                                col.Width = 40
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.True

                                col.Level = 0
                                col.TabStop = False


                            Case "kurz"
                                col.Header.Caption = "Kurztext"
                                col.Width = 130
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.True

                                col.Level = 0
                                col.TabStop = False

                            ' PVAR is the column specific to this branch; like DIMA and KURZ, it
                            ' allows row filtering.
                            Case "pvar"
                                col.Header.Caption = "Variable"
                                col.Width = 80
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.True

                                col.Level = 0
                                col.TabStop = False

                            ' Columns that the PO branch shows, such as PART or EPKA, land here
                            ' when present and are hidden.
                            Case Else


                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                        End Select
                    End While

                    ' Positionsanordnung

                    Dim Icols As Integer = 0


                    ' Six positions, 0 to 5, are assigned. All six keys must exist, or the Catch
                    ' below ends the handler.
                    e.Layout.Bands(0).Columns("MARK").Header.VisiblePosition = Icols                                                       ' 0
                    Icols += 1
                    e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = Icols                                                         ' 1
                    Icols += 1
                    e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = Icols                                                       ' 2
                    Icols += 1
                    e.Layout.Bands(0).Columns("DIMA").Header.VisiblePosition = Icols                                                       ' 3
                    Icols += 1
                    e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = Icols                                                       ' 4
                    Icols += 1
                    e.Layout.Bands(0).Columns("PVAR").Header.VisiblePosition = Icols
                    Icols += 1

                End With
            Catch ex As Exception
                Dim ff As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub

            End Try

        Else

            ' The fallback branch differs from the first two in several settings. It leaves
            ' AllowDelete unset, caps the selection at 999 rows, does not set two header lines,
            ' assigns CellClickAction only once, and wraps the position assignments in their own
            ' Try. It ends with either KASU row styling or footer sums.
            Try
                With e.Layout.Bands(0)

                    .LevelCount = 1

                    .Groups.Clear()
                    .GroupHeadersVisible = False

                    .Groups.Add("T1")

                    .Override.HeaderClickAction = HeaderClickAction.ExternalSortMulti


                    e.Layout.GroupByBox.Hidden = True



                    e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                    e.Layout.EmptyRowSettings.ShowEmptyRows = True

                    ' Zeilenselektoren ausblenden
                    e.Layout.Override.RowSelectors = DefaultableBoolean.False

                    ' Laufende Nummer ein/ausblenden pro Gruppe
                    e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex

                    'rowSelectorNumberStyle
                    e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                    e.Layout.Override.RowSelectorStyle = HeaderStyle.Default
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                    e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                    '**************************************

                    ' Maximale Selektion verschiedener Zeilen (Tabellen)
                    e.Layout.Override.MaxSelectedRows = 999

                    'Edit_Appearance

                    e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable
                    e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness

                    e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                    e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                    e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                    'Invers-Vordergrund/Hintergrund
                    '******************************
                    OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                    OZANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                    OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                    OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

                    'Invers-Vordergrund/Hintergrund
                    '******************************
                    OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                    If tsm_09.Checked = True Then
                        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9

                    ElseIf tsm_10.Checked = True Then
                        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10

                    ElseIf tsm_11.Checked = True Then
                        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11


                    ElseIf tsm_12.Checked = True Then
                        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12

                    Else
                        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8

                    End If

                    ''Zeilenselection
                    e.Layout.Override.SelectTypeRow = SelectType.Extended
                    ' Extended row selection with single-cell click activation, the same final
                    ' state as in the other two branches.
                    e.Layout.Override.CellClickAction = CellClickAction.CellSelect

                    ' MARK (DEL/ADD)
                    .Columns("MARK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                    .Columns("MARK").Group = .Groups("T1")
                    .Columns("MARK").Level = 0

                    Dim s As String
                    Dim col As UltraGridColumn

                    Dim myEnum = .Columns.GetEnumerator
                    While myEnum.MoveNext()
                        col = myEnum.Current
                        col.CellActivation = Activation.NoEdit
                        col.Group = .Groups("T1")

                        s = col.Key.ToLower

                        Select Case s

                            Case "mark"

                                col.Header.Caption = ""
                                col.Header.Appearance.Image = My.Resources.opts_16
                                col.Header.Appearance.ImageHAlign = HAlign.Center
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                ' Unlike the other branches, MARK has an empty header tooltip
                                ' here.
                                col.Header.ToolTipText = ""
                                col.Header.Appearance.TextHAlign = HAlign.Center

                                col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                                col.Width = 20
                                col.CellActivation = Activation.AllowEdit
                                col.CellAppearance.TextHAlign = HAlign.Left

                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = True

                            Case "droz"


                                ' The position header depends on DD_SUNA: the value "20" gives
                                ' "Stufe [HITS]", and anything else gives "OZ [HITS]". Example:
                                ' HITS 7 with DD_SUNA "20" gives "Stufe [7]".
                                If DD_SUNA.Value = "20" Then
                                    col.Header.Caption = "Stufe [" & HITS & "]"
                                Else
                                    col.Header.Caption = "OZ [" & HITS & "]"
                                End If
                                col.Width = 70
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.True

                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"

                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe


                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False

                            ' In this branch the quantity and cost columns get widths and
                            ' alignment but no Format and no bold header, so values appear as the
                            ' data supplies them.
                            Case "lvme"
                                col.Header.Caption = "LV Menge"
                                col.Width = 80
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False


                            Case "vame"
                                col.Header.Caption = "VA Menge"
                                col.Width = 80
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False

                            Case "fame"
                                col.Header.Caption = "FA Menge"
                                col.Width = 80
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False


                            ' DIM_ is one of only four columns here that allow row filtering,
                            ' along with PART, PREP and EPOZ.
                            Case "dim_"
                                col.Header.Caption = "ME"
                                col.Width = 50
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Mengeneinheit"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.False

                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.True

                                col.Level = 0
                                col.TabStop = False


                            Case "kurz"

                                col.Header.Caption = "Kurztext"
                                col.Width = 130
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False

                            ' KA__ has an empty tooltip. The cost columns handled after it (EIN_,
                            ' FAK_, KOS_, KOSX, BFAK, EP__ and GP__) follow it in this same order
                            ' in the visible positions below.
                            Case "ka__"
                                col.Header.Caption = "Kostenart"
                                col.Width = 100
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = ""
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False

                            Case "ein_"
                                col.Header.Caption = "Ansatz"
                                col.Width = 80
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False

                            Case "fak_"
                                col.Header.Caption = "Faktor"
                                col.Width = 80
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False

                            Case "kos_"
                                col.Header.Caption = "Kosten"
                                col.Width = 80
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False
                            ' KOSX is one of the two columns summed in the footer when tsm_KASU is
                            ' not checked.
                            Case "kosx"
                                col.Header.Caption = "Σ Kosten LV"
                                col.Width = 80
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False

                            Case "bfak"
                                col.Header.Caption = "Zuschlag"
                                col.Width = 100
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False
                            Case "ep__"
                                col.Header.Caption = "Preis"
                                col.Width = 100
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False

                            ' GP__ is the second summed column. With tsm_KASU checked, every row's
                            ' GP__ cell is bold instead.
                            Case "gp__"
                                col.Header.Caption = "Σ=Preis x LV"
                                col.Width = 100
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False

                            Case "part"
                                col.Header.Caption = "Art"
                                col.Width = 50
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Positionsart"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.False

                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.True

                                col.Level = 0
                                col.TabStop = False

                            ' PREP and EPOZ stand near the end of the visible order, after PART
                            ' and before FAME and KOSV.
                            Case "prep"
                                col.Header.Caption = "% Anteil EP"
                                col.Width = 75
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "% Anteil am EP der Position"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.False

                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.True

                                col.Level = 0
                                col.TabStop = False

                            Case "epoz"
                                col.Header.Caption = "€ EP OZ"
                                col.Width = 100
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "EP der Position"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                col.Header.Appearance.FontData.Bold = DefaultableBoolean.False

                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.True

                                col.Level = 0
                                col.TabStop = False

                            Case "kosv"
                                col.Header.Caption = "Σ Kosten VA"
                                col.Width = 80
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                                col.CellAppearance.TextHAlign = HAlign.Right
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False

                                col.Level = 0
                                col.TabStop = False

                            ' As in the other branches, keys not named above are hidden and
                            ' excluded from the column chooser.
                            Case Else

                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                        End Select
                    End While


                    ' Positionsanordnung

                    Dim Icols As Integer = 0

                    ' This inner Try has an empty Catch. If a key is absent, the positions
                    ' assigned before it are kept and the rest are skipped. Execution then
                    ' continues with the KASU check instead of ending the handler, as the other
                    ' branches would.
                    Try

                        e.Layout.Bands(0).Columns("MARK").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("VAME").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("DIM_").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("KA__").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("EIN_").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("FAK_").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("KOS_").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("KOSX").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("BFAK").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("GP__").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("PART").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("PREP").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("EPOZ").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("FAME").Header.VisiblePosition = Icols
                        Icols += 1
                        e.Layout.Bands(0).Columns("KOSV").Header.VisiblePosition = Icols
                        ' When all keys exist, Icols ends at 19, one past KOSV at position 18.
                        Icols += 1

                    Catch ex As Exception

                    End Try

                    ' tsm_KASU chooses between row styling and footer sums, so each run applies
                    ' only one of them. This branch neither adds nor removes summaries, so sums
                    ' added by an earlier run stay in place.
                    If tsm_KASU.Checked = True Then
                        Dim r As UltraGridRow
                        For Each r In OZANZ.Rows
                            r.Cells("GP__").Appearance.FontData.Bold = DefaultableBoolean.True
                            ' Rows whose DROZ text contains Σ get bold 9-point DROZ and GP__ cells
                            ' on a PeachPuff background. IndexOf returns -1 when Σ is absent.
                            ' Example: a DROZ value "Σ 3" is styled, while "01.02" is not.
                            ' Cell-level size 9 overrides the menu-chosen font size for those two
                            ' cells.
                            If iBSStr(r.Cells("DROZ").Value).IndexOf("Σ") >= 0 Then
                                r.Cells("DROZ").Appearance.FontData.Bold = DefaultableBoolean.True
                                r.Cells("DROZ").Appearance.BackColor = Color.PeachPuff
                                r.Cells("GP__").Appearance.BackColor = Color.PeachPuff
                                r.Cells("DROZ").Appearance.FontData.SizeInPoints = 9
                                r.Cells("GP__").Appearance.FontData.SizeInPoints = 9
                            End If
                        Next
                    Else


                        ' The footer sits below the rows, without a caption and with no spacing
                        ' after it, and is bordered and filled with FARBE_WIF_V and FARBE_WIF_H.
                        e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
                        e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
                        e.Layout.Override.SummaryFooterSpacingAfter = 0
                        e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                        e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

                        Dim smry1 As SummarySettings = Nothing
                        Dim smry2 As SummarySettings = Nothing

                        ' Summaries are only added when the band has none, so repeated
                        ' InitializeLayout calls do not stack duplicate sums.
                        If .Summaries.Count = 0 Then
                            ' Sums KOSX and shows the result with two decimals and grouping; for
                            ' example, 98765.4 appears as 98,765.40 under an invariant culture.
                            ' The Tag only stores the label "Gesamt LV".
                            smry1 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KOSX"))
                            smry1.DisplayFormat = "{0:###,###,##0.00}"
                            smry1.Appearance.TextHAlign = HAlign.Right
                            smry1.Appearance.TextVAlign = VAlign.Middle
                            smry1.Tag = "Gesamt LV"


                            ' Same display settings for the GP__ sum, which is tagged "Gesamt VA".
                            smry2 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("GP__"))
                            smry2.DisplayFormat = "{0:###,###,##0.00}"
                            smry2.Appearance.TextHAlign = HAlign.Right
                            smry2.Appearance.TextVAlign = VAlign.Middle
                            smry2.Tag = "Gesamt VA"

                        Else

                            ' When summaries already exist, they are kept unchanged. Both
                            ' variables then point at the first summary and are not used further.
                            smry1 = .Summaries(0)
                            smry2 = .Summaries(0)

                        End If
                    End If

                End With


            Catch ex As Exception
                Dim ff As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub

            End Try
        End If


        ' With ZEBRA_EIN on, the active row in every band gets BAR_Global.AKT_ZEILE_V and
        ' AKT_ZEILE_H. This runs after the branch, so the colors apply to whichever column set was
        ' built.
        If ZEBRA_EIN Then

            Try
                Dim ba As UltraGridBand
                For Each ba In OZANZ.DisplayLayout.Bands
                    With ba.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H

                    End With
                Next
            Catch ex As Exception

                ' As in the branches, a failure is reported with a fresh stack trace, and the
                ' handler returns before the layout load and the translation.
                Dim ff As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub

            End Try
        End If

        ' When OZANZ.iBSLayoutVerwalten is True, iBSLayoutLaden runs after all the settings above,
        ' so anything it sets is applied on top of them.
        If OZANZ.iBSLayoutVerwalten = True Then
            OZANZ.iBSLayoutLaden()
        End If

        ' Translation runs last, after every caption and tooltip has been set, so it sees the
        ' final texts. It is skipped whenever a Catch above has left the handler.
        GL.iBSTranslate.iBSTranslateGrid(OZANZ)

    End Sub

#End Region

End Class
