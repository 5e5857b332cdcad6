' Lays out the EKANZ grid when it raises InitializeLayout, and builds a display text of a
' calculation expression plus its result. The layout handler sets KeineEvents to True, applies
' grid-wide appearance, and defines a single group T1 on level 0. A loop over every column then
' sets each column's caption, width, editability, colors and input format by its lower-cased key,
' and hides any column it does not name. After that it fixes the column order and adds sum footers
' for STD and EP_ once. Only when all of that succeeds does it load a stored layout if enabled,
' translate the grid and clear KeineEvents. L_ANZ_YY returns its text through a ByRef argument.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Spaltendefinitionen"

    ''' <summary>
    ''' Runs on the grid's InitializeLayout event. The order of steps matters: value lists and
    ''' styles are assigned first, and the loop then sets each column's activation. Visible
    ''' positions and summaries follow. The final Azure color, stored layout and translation are
    ''' reached only if the whole Try block completes.
    ''' </summary>
    Private Sub EKANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles EKANZ.InitializeLayout


        Dim hand_table As New DataTable
        hand_table.Clear()


        ' Both colors get the same opaque ARGB value. farbe_spaltentitel becomes the cell
        ' background of the master-data columns and of BFA.
        Dim farbe_spaltentitel As System.Drawing.Color
        Dim farbe_Werte As System.Drawing.Color

        farbe_spaltentitel = System.Drawing.Color.FromArgb(255, 255, 255, 210)
        farbe_Werte = System.Drawing.Color.FromArgb(255, 255, 255, 210)

        ' KeineEvents stays True while the grid is set up and is cleared again at the end of
        ' this method or when the setup fails.
        KeineEvents = True

        ' These settings go through EKANZ.DisplayLayout and sit before the Try, so they stay in
        ' effect even when the column setup below fails.
        EKANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.None
        EKANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.None

        EKANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        Try

            With e.Layout.Bands(0)

                ' One level plus the single group T1 keeps all columns in one row of cells. Every
                ' column is later assigned to T1 and level 0.
                .LevelCount = 1

                ' Groups and group-by columns are cleared before T1 is added, so a repeated
                ' initialization starts from an empty group collection and adds T1 exactly once.
                .Groups.Clear()
                .ClearGroupByColumns()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True

                ' With ResizeAllColumns, the widths assigned below are scaled to fill the grid's
                ' width rather than used as exact pixel sizes.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' ART and KA_ show drop-down lists whose entries come from the value lists keyed
                ' "art" and "ka_" on the grid's own DisplayLayout. An exception on these lines
                ' jumps to the outer Catch and ends the setup early.
                .Columns("ART").Style = ColumnStyle.DropDownList
                .Columns("ART").ValueList = EKANZ.DisplayLayout.ValueLists("art")
                .Columns("ART").Group = .Groups("T1")
                .Columns("ART").Level = 0

                .Columns("SNR").CharacterCasing = CharacterCasing.Upper


                .Columns("KA_").Style = ColumnStyle.DropDownList
                .Columns("KA_").ValueList = EKANZ.DisplayLayout.ValueLists("ka_")
                .Columns("KA_").Group = .Groups("T1")
                .Columns("KA_").Level = 0

                ' A value that fails the mask or the value list is reverted to its previous
                ' content, and the cell keeps the focus.
                EKANZ.DisplayLayout.Override.InvalidValueBehavior = InvalidValueBehavior.RevertValueAndRetainFocus

                EKANZ.AllowDrop = True

                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                e.Layout.Override.RowSelectorWidth = 20
                ' The row selectors show each row's index, and the row selector header becomes a
                ' column chooser button. Columns excluded from the chooser in the Case Else branch
                ' do not appear there.
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default

                ' Resetting clears any inherited active row and cell appearance before the dark
                ' blue border and the Azure back color are applied later in this method.
                e.Layout.Override.ActiveRowAppearance.Reset()
                e.Layout.Override.ActiveCellAppearance.Reset()

                ' Caps a selection at 100 rows.
                e.Layout.Override.MaxSelectedRows = 100
                e.Layout.Override.ShowInkButton = ShowInkButton.Never

                ' ActiveCellBorderThickness is a member of the form. The same value is reused for
                ' the selection overlay border, so both look alike.
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue


                'Mehere Zellen
                EKANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                ' The overlay marks a range of selected cells. AllowMultiCellOperation.All lets
                ' multi-cell operations act on such a range.
                EKANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                EKANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

                EKANZ.DisplayLayout.Override.AllowMultiCellOperations = Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.All

                '' Hot (Maus geht über die Zelle der Row) -> Zelle
                EKANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                EKANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' MAR is configured inside its own Try, so an exception here is swallowed and the
                ' setup carries on with the column loop.
                Try
                    .Columns("MAR").Style = ColumnStyle.CheckBox
                    .Columns("MAR").Group = .Groups("T1")
                    .Columns("MAR").Level = 0
                Catch ex As Exception

                End Try

                ' Every column first gets AllowEdit and group T1, and each case then overrides
                ' these settings. Keys are compared in lower case, so a column with key "ART"
                ' matches "art". After the loop only BFA, STD and EP_ remain editable; the other
                ' ten named columns are NoEdit.
                For Each Spalte In .Columns
                    Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    Spalte.Group = .Groups("T1")

                    Select Case Spalte.Key.ToLower
                        Case "art"
                            Spalte.Header.Caption = "Art"
                            Spalte.Header.ToolTipText = "Stammdatenart: Geräte, Material..."
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 60
                            Spalte.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
                            ' ART, SNR, BEZ, ME_, KA_, EIN, KOF, RAF and RAL share one pattern:
                            ' read-only cells with TLANZ_FARBE_V text on farbe_spaltentitel, no
                            ' sort indicator and no row filter. They differ only in caption,
                            ' width, alignment and MaxLength or format.
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Spalte.CellAppearance.BackColor = farbe_spaltentitel
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            ' MaxLength caps the number of characters that can be typed into a
                            ' cell of this column, here 1.
                            Spalte.MaxLength = 1

                        Case "snr"
                            Spalte.Header.Caption = "Stamm"
                            Spalte.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 80
                            Spalte.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Spalte.CellAppearance.BackColor = farbe_spaltentitel
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.MaxLength = 15

                        Case "bez"
                            Spalte.Header.Caption = "Bezeichnung"
                            Spalte.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 100
                            Spalte.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Spalte.CellAppearance.BackColor = farbe_spaltentitel
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.MaxLength = 80

                        Case "me_"
                            Spalte.Header.Caption = "ME"
                            Spalte.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 40
                            Spalte.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Spalte.CellAppearance.BackColor = farbe_spaltentitel
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.MaxLength = 4

                        Case "ka_"
                            Spalte.Header.Caption = "KA"
                            Spalte.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 80
                            Spalte.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Spalte.CellAppearance.BackColor = farbe_spaltentitel
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.MaxLength = 10

                        Case "ein"
                            Spalte.Header.Caption = "Ansatz"
                            Spalte.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                            ' EIN, KOF, BFA, STD and EP_ align both the header and the cells to
                            ' the right.
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 80
                            Spalte.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Spalte.CellAppearance.BackColor = farbe_spaltentitel
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.MaxLength = 15

                        Case "kof"
                            Spalte.Header.Caption = "Kofa"
                            Spalte.Header.ToolTipText = "Korrekturfaktor [Rechtsklick: Wahlweise Spalten aus- oder einblenden]"
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 60
                            Spalte.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Spalte.CellAppearance.BackColor = farbe_spaltentitel
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            ' The format has three sections: positive; negative; zero. Because the
                            ' zero section is "#", a zero value shows as a blank cell. For
                            ' example, 1234.5 shows as "1,234.5000" and -2 shows as "-2.0000",
                            ' with separators following the current culture.
                            Spalte.Format = "###,###,##0.0000;-###,###,##0.0000;#"
                            ' The mask accepts an optional sign, up to nine integer digits with
                            ' group separators, and four decimals.
                            Spalte.MaskInput = "-nnn,nnn,nnn.nnnn"

                        Case "raf"
                            Spalte.Header.Caption = "Faktor"
                            Spalte.Header.ToolTipText = "Rechenansatz für den Faktor für diesen Ansatz"
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 90
                            Spalte.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Spalte.CellAppearance.BackColor = farbe_spaltentitel
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.MaxLength = 80

                        Case "ral"
                            Spalte.Header.Caption = "Leistung"
                            Spalte.Header.ToolTipText = "Rechenansatz für die Leistung [=Divisor] für diesen Ansatz"
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 90
                            Spalte.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Spalte.CellAppearance.BackColor = farbe_spaltentitel
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.MaxLength = 80

                        Case "bfa"
                            Spalte.Header.Caption = "Zuschlag"
                            Spalte.Header.ToolTipText = "Zuschlagsfaktor für diese Kostenart"
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 60
                            Spalte.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
                            ' BFA stays editable, unlike the other master-data columns. TabStop
                            ' False makes Tab skip it, and the same holds for STD and EP_.
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Spalte.CellAppearance.BackColor = farbe_spaltentitel
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.TabStop = False

                        Case "std"
                            Spalte.Header.Caption = "h"
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Header.ToolTipText = "Stunden des EKT"
                            Spalte.Width = 50
                            Spalte.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            ' STD, EP_ and MAR use the FARBE_WIF_V and FARBE_WIF_H colors, the
                            ' same pair used for the summary footer, which sets them apart from
                            ' the read-only columns.
                            Spalte.CellAppearance.ForeColor = FARBE_WIF_V
                            Spalte.CellAppearance.BackColor = FARBE_WIF_H
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            Spalte.Format = "###,###,##0.0000;-###,###,##0.0000;#"
                            Spalte.MaskInput = "-nnn,nnn,nnn.nnnn"
                            Spalte.TabStop = False

                        Case "ep_"
                            Spalte.Header.Caption = "Preis €"
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Header.ToolTipText = "Preis des EKT"
                            Spalte.Width = 60
                            Spalte.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Spalte.CellAppearance.ForeColor = FARBE_WIF_V
                            Spalte.CellAppearance.BackColor = FARBE_WIF_H
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            ' Prices use two decimals. As with STD, a zero price shows as a blank
                            ' cell because of the "#" zero section.
                            Spalte.Format = "###,###,##0.00;-###,###,##0.00;#"
                            Spalte.MaskInput = "-nnn,nnn,nnn.nn"
                            Spalte.TabStop = False

                        Case "mar"
                            ' The MAR header has no caption text, only an image aligned to the
                            ' right.
                            Spalte.Header.Caption = ""
                            Spalte.Header.Appearance.Image = My.Resources.opts_16
                            Spalte.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Header.ToolTipText = "Markieren zum Aktivieren/Deaktivieren des EKT"
                            Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Spalte.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            Spalte.Width = 20
                            Spalte.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
                            Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Spalte.CellAppearance.ForeColor = FARBE_WIF_V
                            Spalte.CellAppearance.BackColor = FARBE_WIF_H
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0
                            ' MAR is the only named column with TabStop True.
                            Spalte.TabStop = True

                        Case Else
                            ' Any column not named above is hidden and removed from the column
                            ' chooser. A new data column therefore stays invisible until it gets
                            ' its own case.
                            Spalte.Hidden = True
                            Spalte.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                    End Select
                Next

                ' Sets the left-to-right order explicitly: ART gets position 0 and MAR gets 12.
                ' Because the counter is incremented after each column, inserting a line in the
                ' middle shifts all later positions by one.
                Dim ordnungszahl As Integer = 0

                e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = ordnungszahl
                ordnungszahl = ordnungszahl + 1
                e.Layout.Bands(0).Columns("SNR").Header.VisiblePosition = ordnungszahl
                ordnungszahl = ordnungszahl + 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = ordnungszahl
                ordnungszahl = ordnungszahl + 1
                e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = ordnungszahl
                ordnungszahl = ordnungszahl + 1
                e.Layout.Bands(0).Columns("KA_").Header.VisiblePosition = ordnungszahl
                ordnungszahl = ordnungszahl + 1
                e.Layout.Bands(0).Columns("EIN").Header.VisiblePosition = ordnungszahl
                ordnungszahl = ordnungszahl + 1
                e.Layout.Bands(0).Columns("KOF").Header.VisiblePosition = ordnungszahl
                ordnungszahl = ordnungszahl + 1
                e.Layout.Bands(0).Columns("RAF").Header.VisiblePosition = ordnungszahl
                ordnungszahl = ordnungszahl + 1
                e.Layout.Bands(0).Columns("RAL").Header.VisiblePosition = ordnungszahl
                ordnungszahl = ordnungszahl + 1
                e.Layout.Bands(0).Columns("BFA").Header.VisiblePosition = ordnungszahl
                ordnungszahl = ordnungszahl + 1
                e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = ordnungszahl
                ordnungszahl = ordnungszahl + 1
                e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = ordnungszahl
                ordnungszahl = ordnungszahl + 1
                .Columns("MAR").Header.VisiblePosition = ordnungszahl
                ordnungszahl = ordnungszahl + 1

                ' The sums are fixed at the bottom of the grid, without a caption and without
                ' spacing after the footer.
                e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.BottomFixed
                e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0

                e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

                Dim sum1 As SummarySettings = Nothing
                Dim sum2 As SummarySettings = Nothing
                Dim sum3 As SummarySettings = Nothing

                ' Summaries are added only when the band has none yet, so a repeated
                ' initialization does not duplicate the STD and EP_ totals. The Else branch picks
                ' up the existing first summary without changing any of its settings.
                If .Summaries.Count = 0 Then
                    sum2 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("STD"))
                    ' Unlike the column format, this format has no zero section. A total of 0
                    ' therefore shows as "0.0000", while 12.5 shows as "12.5000".
                    sum2.DisplayFormat = "{0:###,###,##0.0000}"
                    sum2.Appearance.TextHAlign = HAlign.Right
                    sum2.Appearance.TextVAlign = VAlign.Middle
                    sum2.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    sum2.Tag = ""
                    sum2.Appearance.BackColor = FARBE_WIF_H
                    sum2.Appearance.BorderColor = FARBE_WIF_V

                    sum3 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("EP_"))
                    ' The price total uses two decimals, so a total of 1234.5 shows as "1,234.50".
                    sum3.DisplayFormat = "{0:###,###,##0.00}"
                    sum3.Appearance.TextHAlign = HAlign.Right
                    sum3.Appearance.TextVAlign = VAlign.Middle
                    sum3.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    sum3.Tag = ""
                    sum3.Appearance.BackColor = FARBE_WIF_H
                    sum3.Appearance.BorderColor = FARBE_WIF_V

                Else
                    sum1 = .Summaries(0)
                    sum2 = .Summaries(0)
                    sum3 = .Summaries(0)
                End If

            End With

        Catch ex As Exception
            ' The stack trace is built with file information and passed to GL.Fehlermeldung.
            ' KeineEvents is cleared here because the normal reset at the end is skipped. The
            ' Azure color, layout loading and translation are skipped as well.
            Dim ErrTrace As New StackTrace(ex, True)
            Dim ErrMsg As GL.Fehlermeldung = New GL.Fehlermeldung(ErrTrace, ex)
            KeineEvents = False
            Exit Sub
        End Try


        ' Runs only after a successful setup, and applies on top of the Reset done earlier.
        EKANZ.DisplayLayout.Override.ActiveCellAppearance.BackColor = Color.Azure

        ' The stored layout is loaded only when iBSLayoutVerwalten is True. It runs after all the
        ' defaults above are set, so anything it applies replaces them.
        If Me.EKANZ.iBSLayoutVerwalten = True Then

            Me.EKANZ.iBSLayoutLaden()

        End If


        ' Translation runs after all captions and tooltips have been assigned, so it acts on their
        ' final values.
        GL.iBSTranslate.iBSTranslateGrid(EKANZ)

        ' Success path: the flag is cleared only after layout loading and translation have
        ' finished.
        KeineEvents = False


    End Sub

    ''' <summary>
    ''' Returns its result through _ya. The result is empty unless _yy contains an operator (+ - * /
    ''' ^) after its first character; otherwise it is _yy &amp; "=" &amp; _erg formatted with four
    ''' decimals. Example: _yy "2*3", _erg 6 gives "2*3=6.0000". _yy "12" or "-5" gives "".
    ''' </summary>
    Private Sub L_ANZ_YY(_yy As String, _erg As Double, ByRef _ya As String)


        Dim z As Integer = 0
        Dim zz As Integer = 0
        ' _ya is cleared first, so every path without a detected operator hands back an empty
        ' string rather than the caller's old value.
        _ya = ""

        ' VB string comparison treats Nothing as equal to "", so a Nothing expression also takes
        ' this early exit.
        If _yy = "" Then
            _ya = ""
            Exit Sub
        Else

            z = _yy.IndexOf("+")
            ' Only positions greater than 0 count, so an operator in the first character is
            ' ignored. zz adds up the positions found only to test whether any operator is
            ' present.
            If z > 0 Then
                zz = zz + z
            End If

            ' The search for "-" starts at index 1, so a leading minus sign on a plain number is
            ' not taken as an operator. For a one-character _yy the start index equals the length,
            ' and IndexOf then returns -1.
            z = _yy.IndexOf("-", 1)
            If z > 0 Then
                zz = zz + z
            End If

            z = _yy.IndexOf("*")
            If z > 0 Then
                zz = zz + z
            End If

            z = _yy.IndexOf("/")
            If z > 0 Then
                zz = zz + z
            End If

            z = _yy.IndexOf("^")
            If z > 0 Then
                zz = zz + z
            End If

            ' Each position found is at least 1, so zz > 0 exactly when at least one operator was
            ' found. The number is formatted with the current culture, for example 1234.5 becomes
            ' "1,234.5000" with separators following that culture.
            If zz > 0 Then
                _ya = _yy & "=" & _erg.ToString("###,###,###,##0.0000")
            End If

        End If

    End Sub

#End Region

End Class
