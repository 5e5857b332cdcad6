' Sets up the RDANZ position grid when its layout is initialised. It picks one of two colour
' schemes from BAR_Global.ZEBRA_EIN and sets band-wide behaviour such as row selectors, multi-cell
' selection and hot tracking. It then walks every column of band 0, giving the sixteen known keys
' captions, widths, alignment, formats, edit rights and lengths, and hides all other columns. A
' fixed sequence then sets the left-to-right order of those sixteen columns. After that it applies
' the zebra active-row colours, clears the status text, loads a stored layout when switched on,
' and shows and translates the grid; an exception in either configuration block ends the handler
' before these later steps.
Imports VS = CYLARIA.ENTW.IBS
Imports IBS = GL.iBSTranslate
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Public Class KABRK300
    Inherits VS.iBSForm


    ''' <summary>
    ''' Runs whenever RDANZ raises InitializeLayout. Column settings depend on form state read at
    ''' that moment: BAR_Global colours, the currency text in Kürzel_WE, the tsm_BDBEZ menu check
    ''' and rdanz_zh. Changes to those take effect only the next time the layout is initialised.
    ''' </summary>
    Private Sub RDANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles RDANZ.InitializeLayout


        ' With ZEBRA_EIN set, colouring is left to iBSuGrid_InitFarben with four POANZ colours,
        ' and the per-column colour blocks below are skipped. Without it, the grid gets solid cell
        ' and row borders here, and each column later gets the OZANZ colours.
        If BAR_Global.ZEBRA_EIN = True Then
            BAR_Subs.iBSuGrid_InitFarben(RDANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
        Else

            RDANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            RDANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid

            ' Middle vertical alignment keeps single-line values centred in rows that are taller
            ' than one text line, for example when rdanz_zh exceeds the font height.
            RDANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If


        ' Any exception while the band is configured is logged in the Catch and ends the whole
        ' handler. In that case the active-row colours, status text, layout loading, Show and
        ' translation further down are all skipped.
        Try
            With e.Layout.Bands(0)


                ' One level and one group named T1 put every column into a single header row. The
                ' loop below assigns each column to this group, so the group must exist before the
                ' loop starts.
                .LevelCount = 1
                ' Clearing first means the band holds only the one T1 group each time this handler
                ' runs, not one added on every initialisation.
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True


                ' ExtendLastColumn stretches the rightmost visible column to fill spare grid
                ' width. Given the order set at the end, that is LKZ unless columns are hidden
                ' later.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                ' Empty rows are drawn below the data so the grid area looks filled even when it
                ' has few or no positions.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True


                ' Letters in KZ_ are shown upper-case whatever case the data or input uses; the
                ' column is also limited to one character further down.
                .Columns("KZ_").CharacterCasing = Windows.Forms.CharacterCasing.Upper


                RDANZ.AllowDrop = True

                'Zeilenselector

                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                ' VisibleIndex numbers the row selectors by on-screen position. After sorting or
                ' filtering, the numbers follow the displayed order, not the data source order.
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex


                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                ' The header above the row selectors shows the same docs_32 image used later on
                ' the BEZ header.
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32 ' Hochgeladenes Bild aus .resx
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.RowSelectorAppearance.ForeColor = Color.BlueViolet

                ' At most 100 rows can be selected at once.
                e.Layout.Override.MaxSelectedRows = 100


                ' Always shows the ink button in cell editors, not only on demand.
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

                ' BorderColor

                e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
                ' ---- Multi-Cell: Wird gewählt, wenn eine Zelle verlassen wird und nicht wieder aktiviert wird

                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                ' The header and row selector of the active cell are drawn in blue, so its column
                ' and row can be found in a wide grid.
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                RDANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                ' The multi-cell selection outline uses the same colour and thickness as the
                ' active cell border, so both markings look alike.
                RDANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                ' ---- Multi-Cell: Flächenmarkierung Hintergrundfarbe 
                RDANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                'Multi-Cell: im Ortung-/Auswertungsbereich erlauben
                RDANZ.DisplayLayout.Override.AllowMultiCellOperations = AllowMultiCellOperation.All

                ' Ortungsfarben

                e.Layout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                ' Hot tracking colours the cell under the mouse in light blue with dark-blue text.
                e.Layout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' rdanz_zh is read each time the layout is initialised, so a changed value needs a
                ' new initialisation to show.
                RDANZ.DisplayLayout.Override.DefaultRowHeight = rdanz_zh


                ' Rows cannot be deleted in the grid. The LKZ column header tooltip instead
                ' describes marking a line so that it is dropped on save.
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False   ' Zeilen löschen verhindern

                ' Every column of band 0 passes through this loop, including ones unknown to the
                ' Select Case. Those fall to Case Else and are hidden, so a new data column stays
                ' invisible until it gets its own case.
                Dim enumerator As ColumnEnumerator = .Columns.GetEnumerator
                While enumerator.MoveNext()
                    With enumerator.Current

                        ' Every column starts as editable, and each case that should be read-only
                        ' resets this to NoEdit. Quantity, unit and price (MEN, ME_, FAK) are typed in the grid, the
                        ' text through RD_TEXT; USB and ERG stay editable as well.
                        .CellActivation = Activation.AllowEdit
                        ' Looks up the T1 group created above by key; without that earlier Add
                        ' this lookup would not find the group.
                        .Group = .Band.Groups("T1")
                        ' Keys are compared in lower case, so a column keyed KZ_ or kz_ reaches
                        ' the same case. The VisiblePosition block further down looks columns up
                        ' by their upper-case keys.
                        Select Case (.Key.ToLower)

                            ' KZ_ is a one-character, read-only marker column, centred and 20
                            ' pixels wide. With ZEBRA_EIN off it takes the OZANZ foreground and
                            ' background like every other listed column.
                            Case "kz_"
                                .Header.Caption = "KZ"
                                .Header.ToolTipText = "Kennzeichen der Positionszeile siehe rechts."

                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .Width = 20
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .CellAppearance.TextHAlign = HAlign.Center

                                .CellActivation = Activation.NoEdit
                                .SortIndicator = SortIndicator.Ascending

                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If

                                ' Row filtering is switched off column by column; every listed
                                ' case repeats this.
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0

                                .MaxLength = 1

                            ' BNR is read-only and centred, with input capped at 15 characters.
                            Case "bnr"
                                .Header.Caption = "Bericht-Nr."
                                .Header.ToolTipText = "Berichtsnummer"
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .Width = 50


                                .Header.Appearance.TextHAlign = HAlign.Center
                                .CellAppearance.TextHAlign = HAlign.Center

                                .CellActivation = Activation.NoEdit
                                .SortIndicator = SortIndicator.Ascending
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                .MaxLength = 15

                            ' BDA is read-only; the tooltip says it is filled only for markers B
                            ' and L. No Format is set, so the value is shown in the column's
                            ' default form.
                            Case "bda"
                                .Header.Caption = "Datum"
                                .Header.ToolTipText = "Nur bei Kennzeichen 'B'erichte und 'L'ieferscheine"
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Width = 70

                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Center

                                .CellActivation = Activation.NoEdit
                                .SortIndicator = SortIndicator.Ascending
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0

                            ' ANR is read-only and centred, with up to 15 characters, matching
                            ' BNR.
                            Case "anr"
                                .Header.Caption = "Artikel-Nr."
                                .Header.ToolTipText = "Artikelnummer oder Positionsnummer"
                                .Width = 50

                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Center

                                .CellActivation = Activation.NoEdit
                                .SortIndicator = SortIndicator.Ascending
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                .MaxLength = 15


                            ' MEN is editable and right-aligned. N3 shows three decimals with
                            ' group separators, and the mask allows a sign, nine integer digits
                            ' and three decimals. A typed 1234.5 is shown as 1,234.500, with
                            ' separators following the current culture.
                            Case "men"
                                .Header.Caption = "Menge"
                                .Width = 70

                                .Header.Appearance.TextHAlign = HAlign.Right
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Right

                                .CellActivation = Activation.AllowEdit
                                .SortIndicator = SortIndicator.Ascending

                                .Format = "N3"
                                .MaskInput = "-nnn,nnn,nnn.nnn"

                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0


                            ' ME_ is editable, centred and limited to 4 characters.
                            Case "me_"
                                .Header.Caption = "ME"
                                .Width = 40

                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .CellAppearance.TextHAlign = HAlign.Center

                                .CellActivation = Activation.AllowEdit
                                .SortIndicator = SortIndicator.Ascending
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                .MaxLength = 4

                            ' BEZ is the wide description column, 200 pixels, carrying the docs_32
                            ' image and the right-click tooltip in its header.
                            Case "bez"
                                .Header.Caption = "Leistungsbeschreibung"
                                .Header.Appearance.Image = My.Resources.docs_32 ' Hochgeladenes Bild aus .resx
                                .Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                                .Width = 200

                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Center

                                ' The tsm_BDBEZ menu check is read at initialisation time to
                                ' choose between single-line and multi-line cells.
                                If Me.tsm_BDBEZ.Checked = True Then
                                    .CellMultiLine = DefaultableBoolean.True
                                Else
                                    .CellMultiLine = DefaultableBoolean.False
                                End If


                                ' A vertical scroll bar and no text trimming let long multi-line
                                ' descriptions be scrolled in the cell instead of being cut off
                                ' with an ellipsis.
                                .VertScrollBar = True

                                .CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.None

                                .CellActivation = Activation.NoEdit
                                .SortIndicator = SortIndicator.Ascending
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If


                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0

                                ' The form's RD_TEXT control is attached as this column's editor.
                                .EditorComponent = Me.RD_TEXT

                                ' This later assignment is the value in effect once the case ends,
                                ' whatever tsm_BDBEZ held above.
                                .CellMultiLine = DefaultableBoolean.True

                            Case "fak"
                                ' The header text is built from BAR_Global.Kürzel_WE. For a value
                                ' X the caption reads "EP (X)"; USB and ERG build theirs the same
                                ' way.
                                .Header.Caption = "EP (" & BAR_Global.Kürzel_WE & ")"
                                .Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                                .Width = 70

                                .Header.Appearance.TextHAlign = HAlign.Right
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Right

                                ' FAK uses two decimals and the same signed nine-digit integer
                                ' mask as USB and PRO. For example, 19.5 shows as 19.50.
                                .Format = "N2"
                                .MaskInput = "-nnn,nnn,nnn.nn"

                                .CellActivation = Activation.AllowEdit
                                .SortIndicator = SortIndicator.Ascending
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0

                            ' UST is read-only, shown with no decimals, and its mask accepts up to
                            ' three unsigned digits.
                            Case "ust"
                                .Header.Caption = "UST"
                                .Header.ToolTipText = "Steuerschlüssel. (Rechtsklick: Wahlweise Spalten aus- oder einblenden)"
                                .Width = 40

                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Center

                                .CellActivation = Activation.NoEdit
                                .SortIndicator = SortIndicator.Ascending

                                .Format = "N0"
                                .MaskInput = "nnn"


                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0

                            Case "usb"
                                ' USB stays editable, and its caption ends with the currency text
                                ' from Kürzel_WE.
                                .Header.Caption = "US (" & BAR_Global.Kürzel_WE & ")"
                                .Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                                .Width = 60

                                .Header.Appearance.TextHAlign = HAlign.Right
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Right

                                .CellActivation = Activation.AllowEdit
                                .SortIndicator = SortIndicator.Ascending
                                ' Like FAK, this editable column shows two decimals; the mask
                                ' allows a sign, nine integer digits and two decimals.
                                .Format = "N2"
                                .MaskInput = "-nnn,nnn,nnn.nn"

                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0

                            ' PRO is read-only, with two decimals and a sign allowed. Its tooltip
                            ' calls it the percentage surcharge or discount on the EP value.
                            Case "pro"
                                .Header.Caption = "% [+/-]"
                                .Header.ToolTipText = "Prozentualer Aufschlag [+] oder Nachlaß [-] auf den EP"
                                .Width = 40

                                .Header.Appearance.TextHAlign = HAlign.Right
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Right

                                .CellActivation = Activation.NoEdit
                                .SortIndicator = SortIndicator.Ascending

                                .Format = "N2"
                                .MaskInput = "-nnn,nnn,nnn.nn"

                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0

                            ' ERG is editable but sets no Format or MaskInput, so it displays with
                            ' the column's default number formatting, unlike FAK and USB.
                            Case "erg"
                                .Header.Caption = "GP (" & BAR_Global.Kürzel_WE & ")"
                                .Width = 70

                                .Header.Appearance.TextHAlign = HAlign.Right
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Right

                                .CellActivation = Activation.AllowEdit
                                .SortIndicator = SortIndicator.Ascending
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0

                            ' SAK, KST and KTR share one layout: read-only, right-aligned, 50
                            ' pixels wide and at most 10 characters.
                            Case "sak"
                                .Header.Caption = "Erlöskonto"
                                .Width = 50

                                .Header.Appearance.TextHAlign = HAlign.Right
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Right

                                .CellActivation = Activation.NoEdit
                                .SortIndicator = SortIndicator.Ascending
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                .MaxLength = 10

                            Case "kst"
                                .Header.Caption = "Kostenstelle"
                                .Width = 50

                                .Header.Appearance.TextHAlign = HAlign.Right
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Right

                                .CellActivation = Activation.NoEdit
                                .SortIndicator = SortIndicator.Ascending
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                .MaxLength = 10

                            Case "ktr"
                                .Header.Caption = "Kostenträger"
                                .Width = 50

                                .Header.Appearance.TextHAlign = HAlign.Right
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Right

                                .CellActivation = Activation.NoEdit
                                .SortIndicator = SortIndicator.Ascending
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                .MaxLength = 10

                            ' LKZ has no header text, only the trash_16 image aligned right, and
                            ' shows its value in bold. It is the only column here with a
                            ' descending sort indicator.
                            Case "lkz"
                                .Header.Caption = ""
                                .Header.Appearance.Image = My.Resources.trash_16 ' Hochgeladenes Bild aus .resx
                                .Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
                                .Header.ToolTipText = "Aktiviert: Diese Positionszeile wird beim Speichern überlesen, also gelöscht."
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                .CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                .Width = 20

                                .CellActivation = Activation.NoEdit
                                .SortIndicator = SortIndicator.Descending
                                .CellAppearance.TextHAlign = HAlign.Center
                                If BAR_Global.ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                    .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0

                                ' TabStop keeps LKZ in the tab order even though the column is set
                                ' to NoEdit.
                                .TabStop = True

                            ' Any column without a case here is hidden and removed from the column
                            ' chooser, so users cannot show it again.
                            Case Else
                                .Hidden = True
                                .ExcludeFromColumnChooser = UltraWinGrid.ExcludeFromColumnChooser.True

                        End Select

                    End With
                End While

                ' The counter gives the sixteen columns consecutive positions from 0 to 15: KZ_ 0,
                ' BNR 1, BDA 2, and so on up to LKZ 15. Reordering these lines, or adding one,
                ' shifts every column after it.
                Dim pp As Integer = 0
                e.Layout.Bands(0).Columns("KZ_").Header.VisiblePosition = pp : pp += 1
                e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = pp : pp += 1
                e.Layout.Bands(0).Columns("BDA").Header.VisiblePosition = pp : pp += 1
                e.Layout.Bands(0).Columns("ANR").Header.VisiblePosition = pp : pp += 1
                e.Layout.Bands(0).Columns("MEN").Header.VisiblePosition = pp : pp += 1
                e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = pp : pp += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = pp : pp += 1
                e.Layout.Bands(0).Columns("FAK").Header.VisiblePosition = pp : pp += 1
                e.Layout.Bands(0).Columns("UST").Header.VisiblePosition = pp : pp += 1
                e.Layout.Bands(0).Columns("USB").Header.VisiblePosition = pp : pp += 1
                e.Layout.Bands(0).Columns("PRO").Header.VisiblePosition = pp : pp += 1
                e.Layout.Bands(0).Columns("ERG").Header.VisiblePosition = pp : pp += 1
                e.Layout.Bands(0).Columns("SAK").Header.VisiblePosition = pp : pp += 1
                e.Layout.Bands(0).Columns("KST").Header.VisiblePosition = pp : pp += 1
                e.Layout.Bands(0).Columns("KTR").Header.VisiblePosition = pp : pp += 1
                e.Layout.Bands(0).Columns("LKZ").Header.VisiblePosition = pp : pp += 1

            End With

        Catch ex As Exception
            ' Fehlermeldung schreiben (wenn angemeldet DB,sonst File)
            Dim FM As New GL.Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
            ' Returning here skips everything below, so a failure in the column setup leaves the
            ' grid neither shown by this handler nor translated.
            Return
        End Try


        ' The active-row colours apply only with the zebra scheme. They go to every band of the
        ' layout, not just band 0 configured above.
        If BAR_Global.ZEBRA_EIN = True Then
            Try

                For Each band As UltraGridBand In RDANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                Next band

            Catch ex As Exception
                ' Fehlermeldung schreiben (wenn angemeldet DB,sonst File)
                Dim FM As New GL.Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
                ' A failure while colouring bands also ends the handler before the status text,
                ' layout loading, Show and translation.
                Return
            End Try

        End If


        ' Clears any status text that was showing when the grid layout was rebuilt.
        Me.iBS_SetStatusText("")

        'Refresh aufgrund einer bestehenden History - Gueltig in Hauptprg
        Refresh()

        'Layout verwalten nur noch per Schalter
        If RDANZ.iBSLayoutVerwalten = True Then
            ' A stored layout is loaded only when iBSLayoutVerwalten is set, and it is applied
            ' after the defaults above, so saved settings can override them.
            RDANZ.iBSLayoutLaden()
        End If

        ' The grid is shown after its layout and any stored settings are in place.
        Me.RDANZ.Show()

        ' Übersetzung Grid (ALLE Texte)
        IBS.iBSTranslateGrid(Me.RDANZ)

    End Sub

End Class
