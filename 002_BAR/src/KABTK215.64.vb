' Builds the display of the TLEKT grid whenever the grid raises InitializeLayout, and holds a
' row-activation handler for the EKTTL grid. Band 0 gets one hidden group and a single row level,
' and only nine named columns stay visible. Those columns get fixed captions, widths, edit rules,
' a fixed order and sum footers under TNR, STD and EP_; every other column is hidden. Colours
' depend on BAR_Global.ZEBRA_EIN. After this setup a saved layout may be loaded and the grid is
' translated. KeineEvents is True for the length of the setup.
Option Strict On
Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Windows.Forms
Imports System.Drawing
Imports CYLARIA.ENTW

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub TLEKT_InitializeLayout(sender As System.Object, e As InitializeLayoutEventArgs) Handles TLEKT.InitializeLayout
        ' Set before any grid property changes and set back to False only on the last line; both
        ' Catch blocks leave with Exit Sub first, so after an exception the flag stays True.
        KeineEvents = True
        ' With ZEBRA_EIN on, the helper gets the four POANZ colours, and the per-column cases
        ' below skip their own fore and back colours so the helper's colouring is not overridden;
        ' with it off, cells get solid borders and vertically centred text instead.
        If BAR_Global.ZEBRA_EIN Then
            BAR_Subs.iBSuGrid_InitFarben(TLEKT, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
        Else
            TLEKT.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            TLEKT.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            TLEKT.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        Try
            With e.Layout.Bands(0)
                ' Every visible column below is also put on Level 0, so each data row is drawn as
                ' one line.
                .LevelCount = 1 '0=Kopfdaten, 1=Tln's
                .GroupHeadersVisible = False

                '** Gruppenheader
                .Groups.Clear()
                ' Clearing first leaves the band with exactly the one group "T1", which the loop
                ' assigns to every column; its header stays hidden through GroupHeadersVisible.
                .Groups.Add("T1")

                ' Whatever is typed into SNR is converted to upper case as it is entered.
                .Columns("SNR").CharacterCasing = CharacterCasing.Upper

                e.Layout.GroupByBox.Hidden = True

                ' With ResizeAllColumns the Width values set per column act as starting sizes that
                ' are scaled to fill the grid's width.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns 'AutomatischeSpaltenbreite

                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' An entry the column cannot accept is rolled back to the old value, and the cell
                ' keeps focus instead of letting the user move on.
                TLEKT.DisplayLayout.Override.InvalidValueBehavior = InvalidValueBehavior.RevertValueAndRetainFocus

                TLEKT.AllowDrop = True 'für Drag and Drop

                ' F8_ is drawn as a button column; the loop later gives it AllowEdit, the same
                ' group and Level 0 again, so the button stays active.
                .Columns("F8_").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                .Columns("F8_").Group = .Groups("T1")
                .Columns("F8_").Level = 0

                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorWidth = 20
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                ' Row selectors are 20 pixels wide, show no row numbers, and the header selector
                ' shows an image from the project resources.
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
                ' The active row and cell appearances are reset here, so only what is assigned
                ' later applies: the band-level row colours in the zebra block and the Azure cell
                ' background near the end.
                e.Layout.Override.ActiveRowAppearance.Reset()
                e.Layout.Override.ActiveCellAppearance.Reset()

                ' A multi-row selection is capped at 100 rows.
                e.Layout.Override.MaxSelectedRows = 100
                e.Layout.Override.ShowInkButton = ShowInkButton.Always
                ' The same global thickness is used for the active-cell border and for the
                ' selection overlay border below, so both frames match.
                e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                'Markierungsrahmen
                TLEKT.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                TLEKT.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                TLEKT.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                'Mehrere Zellen markieren und kopieren - siehe Vorsätze in Subs
                TLEKT.DisplayLayout.Override.AllowMultiCellOperations = AllowMultiCellOperation.All
                TLEKT.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                TLEKT.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


                ' Each column starts as NoEdit in group T1. A column whose lower-cased key matches
                ' a case then gets its own settings, so key matching ignores case. Any other
                ' column is hidden and kept out of the column chooser, which leaves the nine
                ' listed columns as the only visible ones.
                For Each aColumn As UltraGridColumn In .Columns
                    aColumn.CellActivation = Activation.NoEdit    ' Noedit oder ActivateOnly: wenn aktiv kann wert nur begrenzt dargestellt werden. 
                    '                                            ' NoEdit: wenn aktiv kann Wert voll dargestellt werden, wird aber nicht bearbeitet, Events werden nicht abgefeuert.
                    aColumn.Group = .Groups("T1")
                    ' The text columns TNR, SNR, BEZ, ME_, RAF and RAL share one pattern of
                    ' left-aligned editable cells without sorting or filtering. They differ only
                    ' in caption, width, tooltip and MaxLength: 15 for TNR and SNR, 80 for BEZ,
                    ' RAF and RAL, and 4 for ME_.
                    Select Case aColumn.Key.ToLower
                        Case "tnr"
                            aColumn.Header.Caption = "TL"
                            aColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden [Strg+→: EKT Ebene]"
                            aColumn.Header.Appearance.TextHAlign = HAlign.Left
                            aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            aColumn.Width = 30
                            aColumn.SortIndicator = SortIndicator.Disabled
                            aColumn.CellActivation = Activation.AllowEdit
                            aColumn.CellAppearance.TextHAlign = HAlign.Left
                            aColumn.CellAppearance.FontData.Bold = DefaultableBoolean.False
                            ' With ZEBRA_EIN off, the editable text columns get the TLANZ colours,
                            ' which set them apart from the WIF-coloured value columns STD and
                            ' EP_.
                            If BAR_Global.ZEBRA_EIN = False Then
                                aColumn.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                aColumn.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            aColumn.Level = 0
                            aColumn.MaxLength = 15

                        Case "snr"
                            aColumn.Header.Caption = "Stamm"
                            aColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                            aColumn.Header.Appearance.TextHAlign = HAlign.Left
                            aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            aColumn.Width = 55
                            aColumn.SortIndicator = SortIndicator.Disabled
                            aColumn.CellActivation = Activation.AllowEdit
                            aColumn.CellAppearance.TextHAlign = HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                aColumn.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                aColumn.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            aColumn.Level = 0
                            aColumn.MaxLength = 15

                        Case "bez"
                            aColumn.Header.Caption = "Bezeichnung"
                            aColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                            aColumn.Header.Appearance.TextHAlign = HAlign.Left
                            aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            aColumn.Width = 100
                            aColumn.SortIndicator = SortIndicator.Disabled
                            aColumn.CellActivation = Activation.AllowEdit
                            aColumn.CellAppearance.TextHAlign = HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                aColumn.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                aColumn.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            aColumn.Level = 0
                            aColumn.MaxLength = 80

                        Case "me_"
                            aColumn.Header.Caption = "ME"
                            aColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                            aColumn.Header.Appearance.TextHAlign = HAlign.Left
                            aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            aColumn.Width = 40
                            aColumn.SortIndicator = SortIndicator.Disabled
                            aColumn.CellActivation = Activation.AllowEdit
                            aColumn.CellAppearance.TextHAlign = HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                aColumn.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                aColumn.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            aColumn.Level = 0
                            aColumn.MaxLength = 4

                        Case "raf"
                            aColumn.Header.Caption = "Faktor"
                            aColumn.Header.ToolTipText = "Rechenansatz für den Faktor der gesamten TL"
                            aColumn.Header.Appearance.TextHAlign = HAlign.Left
                            aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            aColumn.Width = 90
                            aColumn.SortIndicator = SortIndicator.Disabled
                            aColumn.CellActivation = Activation.AllowEdit
                            aColumn.CellAppearance.TextHAlign = HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                aColumn.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                aColumn.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            aColumn.Level = 0
                            aColumn.MaxLength = 80

                        Case "ral"
                            aColumn.Header.Caption = "Leistung"
                            aColumn.Header.ToolTipText = "Rechenansatz für die Leistung [=Divisor] der gesamten TL"
                            aColumn.Header.Appearance.TextHAlign = HAlign.Left
                            aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            aColumn.Width = 90
                            aColumn.SortIndicator = SortIndicator.Disabled
                            aColumn.CellActivation = Activation.AllowEdit
                            aColumn.CellAppearance.TextHAlign = HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                aColumn.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                aColumn.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            aColumn.Level = 0
                            aColumn.MaxLength = 80

                        ' F8_ gets no MaxLength and no colours of its own; it only serves as the
                        ' button column set up before the loop.
                        Case "f8_"
                            aColumn.Header.Caption = "F8"
                            aColumn.Header.ToolTipText = "Neuberechnung und Speichern"
                            aColumn.Header.Appearance.TextHAlign = HAlign.Left
                            aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            aColumn.Width = 30
                            aColumn.SortIndicator = SortIndicator.Disabled
                            aColumn.CellActivation = Activation.AllowEdit
                            aColumn.CellAppearance.TextHAlign = HAlign.Left
                            aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            aColumn.Level = 0

                        ' STD and EP_ are ActivateOnly, so their cells can be focused and selected
                        ' but not edited, and TabStop keeps them in the Tab order; both always use
                        ' the WIF colours, whatever ZEBRA_EIN says.
                        Case "std"
                            aColumn.Header.Caption = "h"
                            aColumn.Header.Appearance.TextHAlign = HAlign.Center
                            aColumn.Header.ToolTipText = "Stunden der Teilleistung TL"
                            aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            aColumn.Width = 50
                            aColumn.SortIndicator = SortIndicator.Disabled
                            aColumn.CellActivation = Activation.ActivateOnly
                            aColumn.CellAppearance.TextHAlign = HAlign.Right
                            aColumn.CellAppearance.ForeColor = BAR_Global.FARBE_WIF_V
                            aColumn.CellAppearance.BackColor = BAR_Global.FARBE_WIF_H
                            aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            aColumn.Level = 0
                            ' The three format sections are positive, negative and zero. For
                            ' example, 1234.5 shows as 1,234.5000, -2 shows as -2.0000, and 0
                            ' shows as an empty cell because the zero section "#" has no required
                            ' digit. The negative section writes its own minus sign, because .NET
                            ' adds none once a negative section exists.
                            aColumn.Format = "###,###,##0.0000;-###,###,##0.0000;#"
                            ' The mask allows a sign, up to nine integer digits with group
                            ' separators, and four decimals, which matches the four decimals of
                            ' the display format.
                            aColumn.MaskInput = "-nnn,nnn,nnn.nnnn"
                            aColumn.TabStop = True

                        Case "ep_"
                            aColumn.Header.Caption = "Preis €"
                            aColumn.Header.Appearance.TextHAlign = HAlign.Center
                            aColumn.Header.ToolTipText = "Preis der Teilleistung TL"
                            aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            aColumn.Width = 60
                            aColumn.SortIndicator = SortIndicator.Disabled
                            aColumn.CellActivation = Activation.ActivateOnly
                            aColumn.CellAppearance.TextHAlign = HAlign.Right
                            aColumn.CellAppearance.ForeColor = BAR_Global.FARBE_WIF_V
                            aColumn.CellAppearance.BackColor = BAR_Global.FARBE_WIF_H
                            aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            aColumn.Level = 0
                            ' Same scheme as STD but with two decimals, for example 1234.5 shows
                            ' as 1,234.50, -3 as -3.00, and 0 as an empty cell.
                            aColumn.Format = "###,###,##0.00;-###,###,##0.00;#"
                            aColumn.MaskInput = "-nnn,nnn,nnn.nn"
                            aColumn.TabStop = True

                        Case Else
                            aColumn.Hidden = True
                            aColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                    End Select
                Next

                ' The counter sets the visible order TNR, SNR, BEZ, ME_, RAF, RAL, F8_, STD, EP_
                ' at positions 0 to 8. To add a column, insert its line where it belongs; the
                ' positions after it then shift by one.
                Dim VisiblePos As Integer = 0
                e.Layout.Bands(0).Columns("TNR").Header.VisiblePosition = VisiblePos
                VisiblePos += 1
                e.Layout.Bands(0).Columns("SNR").Header.VisiblePosition = VisiblePos
                VisiblePos += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = VisiblePos
                VisiblePos += 1
                e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = VisiblePos
                VisiblePos += 1
                e.Layout.Bands(0).Columns("RAF").Header.VisiblePosition = VisiblePos
                VisiblePos += 1
                e.Layout.Bands(0).Columns("RAL").Header.VisiblePosition = VisiblePos
                VisiblePos += 1
                e.Layout.Bands(0).Columns("F8_").Header.VisiblePosition = VisiblePos
                VisiblePos += 1
                e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = VisiblePos
                VisiblePos += 1
                e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = VisiblePos
                VisiblePos += 1
                ' Sums are shown in a footer under the rows, without a caption line and with no
                ' gap after it, in the same WIF colours as the summed columns.
                e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
                e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0
                e.Layout.Override.SummaryFooterAppearance.BorderColor = BAR_Global.FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = BAR_Global.FARBE_WIF_H

                Dim mySummary1 As SummarySettings = Nothing
                Dim mySummary2 As SummarySettings = Nothing
                Dim mySummary3 As SummarySettings = Nothing

                ' Summaries are added only while the band has none. If the layout is initialized
                ' again on a band that already holds them, no second set of footer sums is
                ' created.
                If .Summaries.Count = 0 Then

                    ' The display format has no {0} placeholder, so the footer cell under TNR
                    ' always shows just the Σ sign, whatever the sum, and works as the label of
                    ' the sum row.
                    mySummary1 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("TNR"))
                    mySummary1.DisplayFormat = "Σ"
                    mySummary1.Appearance.TextHAlign = HAlign.Left
                    mySummary1.Appearance.TextVAlign = VAlign.Middle
                    mySummary1.Appearance.FontData.Bold = DefaultableBoolean.True
                    mySummary1.Tag = ""
                    mySummary1.Appearance.BackColor = BAR_Global.FARBE_WIF_H
                    mySummary1.Appearance.BorderColor = BAR_Global.FARBE_WIF_V

                    ' The STD total uses four decimals like its column, so 1.5 and 2.25 sum to
                    ' 3.7500. Unlike the column format, this one has no empty-zero section, so a
                    ' zero total shows as 0.0000.
                    mySummary2 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("STD"))
                    mySummary2.DisplayFormat = "{0:###,###,##0.0000}"
                    mySummary2.Appearance.TextHAlign = HAlign.Right
                    mySummary2.Appearance.TextVAlign = VAlign.Middle
                    mySummary2.Appearance.FontData.Bold = DefaultableBoolean.True
                    mySummary2.Tag = ""
                    mySummary2.Appearance.BackColor = BAR_Global.FARBE_WIF_H
                    mySummary2.Appearance.BorderColor = BAR_Global.FARBE_WIF_V

                    ' The EP_ total uses two decimals, so 10.5 and 3 sum to 13.50, and 1234567.891
                    ' shows as 1,234,567.89.
                    mySummary3 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("EP_"))
                    mySummary3.DisplayFormat = "{0:###,###,##0.00}"
                    mySummary3.Appearance.TextHAlign = HAlign.Right
                    mySummary3.Appearance.TextVAlign = VAlign.Middle
                    mySummary3.Appearance.FontData.Bold = DefaultableBoolean.True
                    mySummary3.Tag = ""
                    mySummary3.Appearance.BackColor = BAR_Global.FARBE_WIF_H
                    mySummary3.Appearance.BorderColor = BAR_Global.FARBE_WIF_V

                Else
                    mySummary1 = .Summaries(0)
                    mySummary2 = .Summaries(0)
                    mySummary3 = .Summaries(0)
                End If

            End With

        Catch ex As Exception
            ' The error is passed to GL.Fehlermeldung together with the current stack trace. Exit
            ' Sub then skips the zebra colours, the active-cell colour, layout loading,
            ' translation and the reset of KeineEvents.
            Dim st = New StackTrace()
            Dim Fehler = New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        '** Zebrastreifen-Layout
        If BAR_Global.ZEBRA_EIN Then
            Try
                Dim b As Infragistics.Win.UltraWinGrid.UltraGridBand
                ' Runs over every band of the grid, not only band 0, and gives the active row the
                ' AKT_ZEILE colours; this is only done in zebra mode.
                For Each b In TLEKT.DisplayLayout.Bands
                    With b.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H

                    End With
                Next

            Catch ex As Exception
                Dim st = New StackTrace()
                Dim Fehler = New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If

        ' Applied after the Reset earlier in the method, so this Azure background is the only
        ' active-cell colour in effect, with zebra on or off.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure

        '** Layout
        If TLEKT.iBSLayoutVerwalten Then TLEKT.iBSLayoutLaden()

        ' Translation runs after the captions and any loaded layout are in place, so it works on
        ' the final headers.
        GL.iBSTranslate.iBSTranslateGrid(TLEKT)

        KeineEvents = False
    End Sub

    ''' <summary>
    ''' Returns at once while StartMerker is True or ErfassungsArt equals "T". Both operands of Or
    ''' are plain comparisons, so it makes no difference that Or always evaluates both.
    ''' </summary>
    Private Sub EKTTL_AfterRowActivate(sender As Object, e As EventArgs) Handles EKTTL.AfterRowActivate
        If StartMerker = True Or ErfassungsArt = "T" Then Exit Sub

    End Sub

End Class
