' Lays out and formats the read-only UltraWinGrid EXANZ from its InitializeLayout event. The
' handler first builds a one-group, one-level band in which only columns T01 to T06 stay visible,
' and fixes their order. It then walks every row and uses the numeric code in the hidden LNR
' column to pick bold, underline, alignment and unit suffixes, and to merge or move cell text.
' Rows coded 23 to 28 also copy their amounts into form fields such as LObr, SummeMA and ASUMME,
' and into the KA_ display fields. If the layout part fails, the error is reported and the rest of
' the handler, including EXANZ.Show, is skipped.
Imports CYLARIA.ENTW.iBS

Imports GL.GLMODULE
Imports GL.iBSTranslate
Imports GL.Fehlermeldung

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Imports combit.ListLabel27

Partial Public Class KAX265
    Inherits iBSForm

#Region "GRIDs INITIALISIEREN"

    ' Layout für EXANZ laden
    Private Sub EXANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles EXANZ.InitializeLayout

        ' Farben aus dem Formular holen
        If ZEBRA_EIN Then
            ' With zebra striping on, iBSuGrid_InitFarben colours the grid from the POANZ colours,
            ' and the per-column colours further down are skipped. With it off, each visible
            ' column gets OZANZ_FARBE_V and OZANZ_FARBE_H instead.
            iBSuGrid_InitFarben(EXANZ,
                                POANZ_FARBE_V1,
                                POANZ_FARBE_H1,
                                POANZ_FARBE_V2,
                                POANZ_FARBE_H2)
        End If

        ' Only the band setup and column ordering are guarded. An exception here is reported and
        ' ends the handler, so the rows are never formatted and the grid is never shown.
        Try

            ' Only band 0 is configured, so every row that the formatting loop below touches
            ' belongs to this band.
            With e.Layout.Bands(0)
                ' One level per group means all visible columns sit side by side in a single row
                ' of cells, not stacked.
                .LevelCount = 1

                ' Gruppen löschen
                .Groups.Clear()

                ' A single group holds every column, and its header is hidden, so the group exists
                ' only for layout and never appears as a caption bar.
                .GroupHeadersVisible = False
                ' The group is added after Clear, so the key "T1" is unique when the column loop
                ' looks it up with .Groups("T1").
                .Groups.Add("T1")

                ' Clicking a column header sorts by that one column alone. The VisibleIndex
                ' numbering set below then follows the new order.
                .Override.HeaderClickAction = HeaderClickAction.SortSingle

                ' Grouping rows by dragging a header is not offered, because the GroupBy box is
                ' hidden.
                e.Layout.GroupByBox.Hidden = True

                ' die Columns Breiten automatisch anpassen
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                ' Leerzeilen anzeigen
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' die Anzahl der Zeilen immer anzeigen
                If tsm_ZEINUM.Checked = True Then
                    ' The row numbers follow the tsm_ZEINUM menu item at the moment the layout is
                    ' built. Toggling the item later has no effect until this handler runs again.
                    e.Layout.Override.RowSelectors = DefaultableBoolean.True
                Else
                    e.Layout.Override.RowSelectors = DefaultableBoolean.False
                End If

                ' die Zeilen kontinuierlich durchzählen
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex

                ' The row-selector header becomes a button that opens the column chooser. The
                ' columns hidden in Case Else are excluded from it, so only T01 to T06 can be
                ' toggled there.
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton

                ' Marks the column-chooser button with the docs_32 image from the project
                ' resources.
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32

                ' Silver row selectors keep the number column apart from the data cells, whichever
                ' colour scheme is active.
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                ' Mehrfachselektionen möglich
                e.Layout.Override.MaxSelectedRows = 0
                ' Inkbutton nicht anzeigen
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never

                ' das Aussehen der einzelnen Spalten festlegen
                Dim aColEXANZ As UltraGridColumn
                ' Every bound column passes through this loop: T01 to T06 get a visible layout,
                ' and anything else is hidden.
                For Each aColEXANZ In .Columns

                    ' All cells are read-only. The row loop below can still set cell values from
                    ' code, so the formatted text comes only from this handler and never from the
                    ' user.
                    aColEXANZ.CellActivation = Activation.NoEdit
                    ' die Spalte einer Gruppe zuordnen 
                    aColEXANZ.Group = .Groups("T1")

                    ' Keys are lowered before matching, so "T01" and "t01" fall into the same
                    ' case.
                    Select Case aColEXANZ.Key.ToLower

                        ' T01 to T06 are set up identically, and each block must be changed on its
                        ' own if the column look is to stay uniform. Captions and tooltips are
                        ' empty because the column header row is not used as a visible title here.
                        Case "t01"
                            aColEXANZ.Header.Caption = ""
                            ' This property belongs to the band, not the column, so each visible
                            ' column sets the same band-wide flag again; the result is that the
                            ' band header is hidden.
                            aColEXANZ.Header.Band.HeaderVisible = False
                            ' Auto-fit resizes all columns to the grid's width, so 50 acts as an
                            ' equal starting share for each of the six columns rather than a fixed
                            ' pixel width.
                            aColEXANZ.Width = 50
                            aColEXANZ.Header.Appearance.TextHAlign = HAlign.Center
                            aColEXANZ.Header.ToolTipText = ""
                            ' HeaderFarbe is applied even though captions are empty, so the header
                            ' strip keeps the form's header colour wherever it is drawn.
                            aColEXANZ.Header.Appearance.BackColor = HeaderFarbe

                            ' Left alignment is only the default. Individual cells in the row loop
                            ' override it to Right or Center for amounts, percentages and
                            ' headings.
                            aColEXANZ.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                aColEXANZ.CellAppearance.ForeColor = OZANZ_FARBE_V
                                aColEXANZ.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            ' Filterung in diesem Grid nicht zulassen
                            aColEXANZ.AllowRowFiltering = DefaultableBoolean.False

                            ' die Felder werden einer Gruppe zugeordnet
                            ' die Ebene innerhalb des Bands
                            aColEXANZ.Level = 0

                        ' Same settings as t01; see there.
                        Case "t02"
                            aColEXANZ.Header.Caption = ""
                            aColEXANZ.Header.Band.HeaderVisible = False
                            aColEXANZ.Width = 50
                            aColEXANZ.Header.Appearance.TextHAlign = HAlign.Center
                            aColEXANZ.Header.ToolTipText = ""
                            aColEXANZ.Header.Appearance.BackColor = HeaderFarbe

                            aColEXANZ.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                aColEXANZ.CellAppearance.ForeColor = OZANZ_FARBE_V
                                aColEXANZ.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            ' Filterung in diesem Grid nicht zulassen
                            aColEXANZ.AllowRowFiltering = DefaultableBoolean.False

                            ' die Felder werden einer Gruppe zugeordnet
                            ' die Ebene innerhalb des Bands
                            aColEXANZ.Level = 0

                        ' Same settings as t01; see there.
                        Case "t03"
                            aColEXANZ.Header.Caption = ""
                            aColEXANZ.Header.Band.HeaderVisible = False
                            aColEXANZ.Width = 50
                            aColEXANZ.Header.Appearance.TextHAlign = HAlign.Center
                            aColEXANZ.Header.ToolTipText = ""
                            aColEXANZ.Header.Appearance.BackColor = HeaderFarbe

                            aColEXANZ.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                aColEXANZ.CellAppearance.ForeColor = OZANZ_FARBE_V
                                aColEXANZ.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            ' Filterung in diesem Grid nicht zulassen
                            aColEXANZ.AllowRowFiltering = DefaultableBoolean.False

                            ' die Felder werden einer Gruppe zugeordnet
                            ' die Ebene innerhalb des Bands
                            aColEXANZ.Level = 0

                        ' Same settings as t01; see there.
                        Case "t04"
                            aColEXANZ.Header.Caption = ""
                            aColEXANZ.Header.Band.HeaderVisible = False
                            aColEXANZ.Width = 50
                            aColEXANZ.Header.Appearance.TextHAlign = HAlign.Center
                            aColEXANZ.Header.ToolTipText = ""
                            aColEXANZ.Header.Appearance.BackColor = HeaderFarbe

                            aColEXANZ.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                aColEXANZ.CellAppearance.ForeColor = OZANZ_FARBE_V
                                aColEXANZ.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            ' Filterung in diesem Grid nicht zulassen
                            aColEXANZ.AllowRowFiltering = DefaultableBoolean.False

                            ' die Felder werden einer Gruppe zugeordnet
                            ' die Ebene innerhalb des Bands
                            aColEXANZ.Level = 0

                        ' Same settings as t01; see there.
                        Case "t05"
                            aColEXANZ.Header.Caption = ""
                            aColEXANZ.Header.Band.HeaderVisible = False
                            aColEXANZ.Width = 50
                            aColEXANZ.Header.Appearance.TextHAlign = HAlign.Center
                            aColEXANZ.Header.ToolTipText = ""
                            aColEXANZ.Header.Appearance.BackColor = HeaderFarbe

                            aColEXANZ.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                aColEXANZ.CellAppearance.ForeColor = OZANZ_FARBE_V
                                aColEXANZ.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            ' Filterung in diesem Grid nicht zulassen
                            aColEXANZ.AllowRowFiltering = DefaultableBoolean.False

                            ' die Felder werden einer Gruppe zugeordnet
                            ' die Ebene innerhalb des Bands
                            aColEXANZ.Level = 0

                        ' Same settings as t01; see there.
                        Case "t06"
                            aColEXANZ.Header.Caption = ""
                            aColEXANZ.Header.Band.HeaderVisible = False
                            aColEXANZ.Width = 50
                            aColEXANZ.Header.Appearance.TextHAlign = HAlign.Center
                            aColEXANZ.Header.ToolTipText = ""
                            aColEXANZ.Header.Appearance.BackColor = HeaderFarbe

                            aColEXANZ.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                aColEXANZ.CellAppearance.ForeColor = OZANZ_FARBE_V
                                aColEXANZ.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            ' Filterung in diesem Grid nicht zulassen
                            aColEXANZ.AllowRowFiltering = DefaultableBoolean.False

                            ' die Felder werden einer Gruppe zugeordnet
                            ' die Ebene innerhalb des Bands
                            aColEXANZ.Level = 0


                        ' Any other column, including LNR, is hidden and left out of the column
                        ' chooser. LNR stays in the data, because the row loop reads it for every
                        ' row.
                        Case Else
                            aColEXANZ.Hidden = True
                            aColEXANZ.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select

                Next

            End With

            ' die Reihenfolge der Spalten festlegen
            Dim iPos As Integer = 0
            ' The six lookups need columns keyed T01 to T06. Positions 0 to 5 fix their
            ' left-to-right order regardless of the order in the data source.
            e.Layout.Bands(0).Columns("T01").Header.VisiblePosition = iPos
            iPos += 1
            e.Layout.Bands(0).Columns("T02").Header.VisiblePosition = iPos
            iPos += 1
            e.Layout.Bands(0).Columns("T03").Header.VisiblePosition = iPos
            iPos += 1
            e.Layout.Bands(0).Columns("T04").Header.VisiblePosition = iPos
            iPos += 1
            e.Layout.Bands(0).Columns("T05").Header.VisiblePosition = iPos
            iPos += 1
            e.Layout.Bands(0).Columns("T06").Header.VisiblePosition = iPos
            ' The counter ends at 6 and is not read again afterwards.
            iPos += 1

        Catch ex As Exception
            ' Fehlermeldung receives the current stack trace and the exception. Exit Sub then
            ' skips row formatting, layout loading, translation and Show.
            Dim einfehler As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        End Try

        ' die Zeilen je nach Zeilennummer formatieren
        For i As Integer = 0 To EXANZ.Rows.Count - 1

            ' iBSInt turns the LNR value into a line code that selects the formatting. Codes 7, 15
            ' and 21, and any code outside 1 to 28, leave the row as it came. The cells are
            ' overwritten in place, so formatting the same rows a second time would add the
            ' suffixes and merges again.
            If iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 1 Then
                EXANZ.Rows(i).Cells("T02").Appearance.FontData.Bold = DefaultableBoolean.True
                ' T01 must be built before T02 is overwritten on the next line. Example: T01 "A",
                ' T02 "B", T03 "C" become T01 "A | B", T02 "C", T03 "".
                EXANZ.Rows(i).Cells("T01").Value = EXANZ.Rows(i).Cells("T01").Value & " | " & EXANZ.Rows(i).Cells("T02").Value
                EXANZ.Rows(i).Cells("T02").Value = EXANZ.Rows(i).Cells("T03").Value
                EXANZ.Rows(i).Cells("T03").Value = ""

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 2 Then
                ' Codes 2, 3, 5 and 6 only make the T02 text bold and leave every value unchanged.
                EXANZ.Rows(i).Cells("T02").Appearance.FontData.Bold = DefaultableBoolean.True

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 3 Then
                EXANZ.Rows(i).Cells("T02").Appearance.FontData.Bold = DefaultableBoolean.True

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 4 Then
                EXANZ.Rows(i).Cells("T02").Appearance.FontData.Bold = DefaultableBoolean.True
                ' Joins T03 into T02 with a separator and clears T03. Example: "X" and "Y" become
                ' T02 "X | Y" and an empty T03.
                EXANZ.Rows(i).Cells("T02").Value = EXANZ.Rows(i).Cells("T02").Value & " | " & EXANZ.Rows(i).Cells("T03").Value
                EXANZ.Rows(i).Cells("T03").Value = ""

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 5 Then
                EXANZ.Rows(i).Cells("T02").Appearance.FontData.Bold = DefaultableBoolean.True

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 6 Then
                EXANZ.Rows(i).Cells("T02").Appearance.FontData.Bold = DefaultableBoolean.True

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 7 Then

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 8 Then
                ' Code 8 only bolds the text in the first column.
                EXANZ.Rows(i).Cells("T01").Appearance.FontData.Bold = DefaultableBoolean.True

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 9 Then
                ' Codes 9, 12 and 14 move the amount from T02 into T03 as a bold, right-aligned
                ' euro value. The move happens before T02 is cleared, otherwise the value would be
                ' lost.
                EXANZ.Rows(i).Cells("T03").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Right
                ' The suffix is added to the raw value without number formatting. Example: T02
                ' "1250.5" becomes T03 "1250.5 €".
                EXANZ.Rows(i).Cells("T03").Value = EXANZ.Rows(i).Cells("T02").Value & " €"
                EXANZ.Rows(i).Cells("T02").Value = ""

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 10 Then
                ' Codes 10, 11 and 13 show a percentage in T02 and a bold euro amount in T03, both
                ' right-aligned and both built by plain string concatenation.
                EXANZ.Rows(i).Cells("T02").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T02").Value = EXANZ.Rows(i).Cells("T02").Value & " %"
                EXANZ.Rows(i).Cells("T03").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T03").Value = EXANZ.Rows(i).Cells("T03").Value & " €"

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 11 Then
                EXANZ.Rows(i).Cells("T02").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T02").Value = EXANZ.Rows(i).Cells("T02").Value & " %"
                EXANZ.Rows(i).Cells("T03").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T03").Value = EXANZ.Rows(i).Cells("T03").Value & " €"

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 12 Then
                EXANZ.Rows(i).Cells("T03").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T03").Value = EXANZ.Rows(i).Cells("T02").Value & " €"
                EXANZ.Rows(i).Cells("T02").Value = ""

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 13 Then
                EXANZ.Rows(i).Cells("T02").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T02").Value = EXANZ.Rows(i).Cells("T02").Value & " %"
                EXANZ.Rows(i).Cells("T03").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T03").Value = EXANZ.Rows(i).Cells("T03").Value & " €"

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 14 Then
                ' Code 14 is the same move as code 9, with underline added on the label and the
                ' amount to set it apart.
                EXANZ.Rows(i).Cells("T01").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T01").Appearance.FontData.Underline = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T03").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T03").Appearance.FontData.Underline = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T03").Value = EXANZ.Rows(i).Cells("T02").Value & " €"
                EXANZ.Rows(i).Cells("T02").Value = ""

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 15 Then

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 16 Then
                ' Codes 16 and 22 make every cell bold and centre T02 to T06, so these rows act as
                ' column headings for the rows that follow.
                EXANZ.Rows(i).Cells("T01").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T02").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T03").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T04").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T05").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T06").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T02").Appearance.TextHAlign = HAlign.Center
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Center
                EXANZ.Rows(i).Cells("T04").Appearance.TextHAlign = HAlign.Center
                EXANZ.Rows(i).Cells("T05").Appearance.TextHAlign = HAlign.Center
                EXANZ.Rows(i).Cells("T06").Appearance.TextHAlign = HAlign.Center

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 17 Then
                ' Codes 17 to 19 append " %" to T02 through T06 and right-align them. Example: T04
                ' "12.5" becomes "12.5 %".
                EXANZ.Rows(i).Cells("T02").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T02").Value = EXANZ.Rows(i).Cells("T02").Value & " %"
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T03").Value = EXANZ.Rows(i).Cells("T03").Value & " %"
                EXANZ.Rows(i).Cells("T04").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T04").Value = EXANZ.Rows(i).Cells("T04").Value & " %"
                EXANZ.Rows(i).Cells("T05").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T05").Value = EXANZ.Rows(i).Cells("T05").Value & " %"
                EXANZ.Rows(i).Cells("T06").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T06").Value = EXANZ.Rows(i).Cells("T06").Value & " %"

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 18 Then
                EXANZ.Rows(i).Cells("T02").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T02").Value = EXANZ.Rows(i).Cells("T02").Value & " %"
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T03").Value = EXANZ.Rows(i).Cells("T03").Value & " %"
                EXANZ.Rows(i).Cells("T04").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T04").Value = EXANZ.Rows(i).Cells("T04").Value & " %"
                EXANZ.Rows(i).Cells("T05").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T05").Value = EXANZ.Rows(i).Cells("T05").Value & " %"
                EXANZ.Rows(i).Cells("T06").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T06").Value = EXANZ.Rows(i).Cells("T06").Value & " %"

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 19 Then
                EXANZ.Rows(i).Cells("T02").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T02").Value = EXANZ.Rows(i).Cells("T02").Value & " %"
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T03").Value = EXANZ.Rows(i).Cells("T03").Value & " %"
                EXANZ.Rows(i).Cells("T04").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T04").Value = EXANZ.Rows(i).Cells("T04").Value & " %"
                EXANZ.Rows(i).Cells("T05").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T05").Value = EXANZ.Rows(i).Cells("T05").Value & " %"
                EXANZ.Rows(i).Cells("T06").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T06").Value = EXANZ.Rows(i).Cells("T06").Value & " %"

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 20 Then
                ' Code 20 is the percentage row of codes 17 to 19, additionally bold and
                ' underlined across all six cells.
                EXANZ.Rows(i).Cells("T01").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T02").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T03").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T04").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T05").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T06").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T01").Appearance.FontData.Underline = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T02").Appearance.FontData.Underline = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T03").Appearance.FontData.Underline = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T04").Appearance.FontData.Underline = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T05").Appearance.FontData.Underline = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T06").Appearance.FontData.Underline = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T02").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T02").Value = EXANZ.Rows(i).Cells("T02").Value & " %"
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T03").Value = EXANZ.Rows(i).Cells("T03").Value & " %"
                EXANZ.Rows(i).Cells("T04").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T04").Value = EXANZ.Rows(i).Cells("T04").Value & " %"
                EXANZ.Rows(i).Cells("T05").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T05").Value = EXANZ.Rows(i).Cells("T05").Value & " %"
                EXANZ.Rows(i).Cells("T06").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T06").Value = EXANZ.Rows(i).Cells("T06").Value & " %"

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 21 Then

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 22 Then
                EXANZ.Rows(i).Cells("T01").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T02").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T03").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T04").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T05").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T06").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T02").Appearance.TextHAlign = HAlign.Center
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Center
                EXANZ.Rows(i).Cells("T04").Appearance.TextHAlign = HAlign.Center
                EXANZ.Rows(i).Cells("T05").Appearance.TextHAlign = HAlign.Center
                EXANZ.Rows(i).Cells("T06").Appearance.TextHAlign = HAlign.Center

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 23 Then
                ' Lohn
                LObr = iBSDec(EXANZ.Rows(i).Cells("T04").Value)
                ' LObr is read from T04 before T04 is turned into text three lines down. KA_LO
                ' gets only the value here, while the material, device, other and subcontractor
                ' fields below also get FARBE_ANZ colours.
                KA_LO.Value = iBSDec(LObr).ToString("###,###,##0.00")
                ' The format "###,###,##0.00" always gives two decimals and at least one integer
                ' digit, with separators from the current culture. Example: T02 "45" and T03 8
                ' give "45 €/h x 8.00 h" (German culture: "8,00"). T03 is read here, before it is
                ' cleared on the next line.
                EXANZ.Rows(i).Cells("T02").Value = EXANZ.Rows(i).Cells("T02").Value & " €/h x " & iBSDec(EXANZ.Rows(i).Cells("T03").Value).ToString("###,###,##0.00") & " h"
                EXANZ.Rows(i).Cells("T03").Value = ""
                ' Example: 1234.5 becomes "1,234.50 €", or "1.234,50 €" under German culture
                ' settings.
                EXANZ.Rows(i).Cells("T04").Value = iBSDec(EXANZ.Rows(i).Cells("T04").Value).ToString("###,###,##0.00") & " €"
                EXANZ.Rows(i).Cells("T04").Appearance.TextHAlign = HAlign.Right
                ' Only T02 and T04 carry text for this row; T03 and T05 are emptied.
                EXANZ.Rows(i).Cells("T05").Value = ""

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 24 Then
                ' Material
                MAne = iBSDec(EXANZ.Rows(i).Cells("T02").Value)
                ' Codes 24 to 27 share one pattern. The three raw numbers from T02, T03 and T04 go
                ' into form fields first, because after the reformatting below those cells hold
                ' suffixed text instead of the number.
                MApr = iBSDec(EXANZ.Rows(i).Cells("T03").Value)
                MAbr = iBSDec(EXANZ.Rows(i).Cells("T04").Value)
                ' The displayed field and SummeMA both take the T04 amount, so SummeMA always
                ' matches what KA_MA shows after this row.
                KA_MA.Value = iBSDec(MAbr).ToString("###,###,##0.00")
                SummeMA = MAbr
                ' Colouring the field with FARBE_ANZ marks it as filled from the grid.
                KA_MA.Appearance.ForeColor = FARBE_ANZ_V
                KA_MA.Appearance.BackColor = FARBE_ANZ_H
                ' Each of the three cells is rewritten as formatted text with its unit: euro for
                ' T02 and T04, percent for T03. Example: T03 19 becomes "19.00 %".
                EXANZ.Rows(i).Cells("T02").Value = iBSDec(EXANZ.Rows(i).Cells("T02").Value).ToString("###,###,##0.00") & " €"
                EXANZ.Rows(i).Cells("T02").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T03").Value = iBSDec(EXANZ.Rows(i).Cells("T03").Value).ToString("###,###,##0.00") & " %"
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T04").Value = iBSDec(EXANZ.Rows(i).Cells("T04").Value).ToString("###,###,##0.00") & " €"
                EXANZ.Rows(i).Cells("T04").Appearance.TextHAlign = HAlign.Right

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 25 Then
                ' Geräte
                GEne = iBSDec(EXANZ.Rows(i).Cells("T02").Value)
                ' Same pattern as material (code 24), feeding the GE fields, KA_GE and SummeGE.
                GEpr = iBSDec(EXANZ.Rows(i).Cells("T03").Value)
                GEbr = iBSDec(EXANZ.Rows(i).Cells("T04").Value)
                KA_GE.Value = iBSDec(GEbr).ToString("###,###,##0.00")
                SummeGE = GEbr
                KA_GE.Appearance.ForeColor = FARBE_ANZ_V
                KA_GE.Appearance.BackColor = FARBE_ANZ_H
                EXANZ.Rows(i).Cells("T02").Value = iBSDec(EXANZ.Rows(i).Cells("T02").Value).ToString("###,###,##0.00") & " €"
                EXANZ.Rows(i).Cells("T02").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T03").Value = iBSDec(EXANZ.Rows(i).Cells("T03").Value).ToString("###,###,##0.00") & " %"
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T04").Value = iBSDec(EXANZ.Rows(i).Cells("T04").Value).ToString("###,###,##0.00") & " €"
                EXANZ.Rows(i).Cells("T04").Appearance.TextHAlign = HAlign.Right

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 26 Then
                ' Sonstiges
                SOne = iBSDec(EXANZ.Rows(i).Cells("T02").Value)
                ' Same pattern as material (code 24), feeding the SO fields, KA_SO and SummeSO.
                SOpr = iBSDec(EXANZ.Rows(i).Cells("T03").Value)
                SObr = iBSDec(EXANZ.Rows(i).Cells("T04").Value)
                KA_SO.Value = iBSDec(SObr).ToString("###,###,##0.00")
                SummeSO = SObr
                KA_SO.Appearance.ForeColor = FARBE_ANZ_V
                KA_SO.Appearance.BackColor = FARBE_ANZ_H
                EXANZ.Rows(i).Cells("T02").Value = iBSDec(EXANZ.Rows(i).Cells("T02").Value).ToString("###,###,##0.00") & " €"
                EXANZ.Rows(i).Cells("T02").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T03").Value = iBSDec(EXANZ.Rows(i).Cells("T03").Value).ToString("###,###,##0.00") & " %"
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T04").Value = iBSDec(EXANZ.Rows(i).Cells("T04").Value).ToString("###,###,##0.00") & " €"
                EXANZ.Rows(i).Cells("T04").Appearance.TextHAlign = HAlign.Right

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 27 Then
                ' Subunternehmer
                SUne = iBSDec(EXANZ.Rows(i).Cells("T02").Value)
                ' Same pattern as material (code 24), feeding the SU fields, KA_SU and SummeSU.
                SUpr = iBSDec(EXANZ.Rows(i).Cells("T03").Value)
                SUbr = iBSDec(EXANZ.Rows(i).Cells("T04").Value)
                KA_SU.Value = iBSDec(SUbr).ToString("###,###,##0.00")
                SummeSU = SUbr
                KA_SU.Appearance.ForeColor = FARBE_ANZ_V
                KA_SU.Appearance.BackColor = FARBE_ANZ_H
                EXANZ.Rows(i).Cells("T02").Value = iBSDec(EXANZ.Rows(i).Cells("T02").Value).ToString("###,###,##0.00") & " €"
                EXANZ.Rows(i).Cells("T02").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T03").Value = iBSDec(EXANZ.Rows(i).Cells("T03").Value).ToString("###,###,##0.00") & " %"
                EXANZ.Rows(i).Cells("T03").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T04").Value = iBSDec(EXANZ.Rows(i).Cells("T04").Value).ToString("###,###,##0.00") & " €"
                EXANZ.Rows(i).Cells("T04").Appearance.TextHAlign = HAlign.Right

            ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 28 Then
                ' Gesamtsumme
                ASUMME = iBSDec(EXANZ.Rows(i).Cells("T02").Value)
                ' The grand total arrives in T02 and is shown in T04, so it lines up under the
                ' amounts of codes 23 to 27. ASUMME is taken before T02 is cleared.
                EXANZ.Rows(i).Cells("T04").Value = iBSDec(EXANZ.Rows(i).Cells("T02").Value).ToString("###,###,##0.00") & " €"
                EXANZ.Rows(i).Cells("T04").Appearance.TextHAlign = HAlign.Right
                EXANZ.Rows(i).Cells("T02").Value = ""
                ' The label in T01 and the total in T04 are both bold and underlined, which makes
                ' this row stand out as the final line.
                EXANZ.Rows(i).Cells("T01").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T04").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T01").Appearance.FontData.Underline = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("T04").Appearance.FontData.Underline = DefaultableBoolean.True
            End If

        Next

        ' The saved layout is loaded only when layout management is on for this grid. It runs
        ' after the defaults and row formatting above, so anything it sets is applied on top of
        ' them.
        If EXANZ.iBSLayoutVerwalten Then EXANZ.iBSLayoutLaden()
        ' Translation runs after the layout is final, so it works on the columns and settings
        ' established above.
        iBSTranslateGrid(EXANZ)
        ' The grid is shown only when the layout part above succeeded; the error path returns
        ' before this line.
        EXANZ.Show()

    End Sub

#End Region

End Class
