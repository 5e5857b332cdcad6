' Lays out the DRANZ grid each time Infragistics raises its InitializeLayout event, with one of
' three column schemes chosen by the form-level DRANZ_ART value ("PRO", "BIL" or "EIN"). Each
' scheme sets the band's look and makes every column read-only inside one group. It then captions
' and sizes the columns it knows, hides most others and fixes the column order, and "PRO" also
' adds footer totals. Whatever the mode, the rows are then walked to highlight a marker row and to
' colour cell pairs by flag letters, active-row colours are set, and the grid is handed to
' iBSTranslateGrid. The handler reads shared form state throughout: DRANZ_ART, ZEBRA_EIN, the
' colour fields, the stored row heights, the font-size menu items and anz_tab.
Imports System.Drawing.Printing

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KABPS115
    Inherits iBSForm

    ''' <summary>
    ''' Runs whenever DRANZ's layout is (re)initialised, normally when its data source is bound, so
    ''' every setting below is reapplied on each rebind and must tolerate being set twice.
    ''' </summary>
    Private Sub DRANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout
        ' With ZEBRA_EIN set, iBSuGrid_InitFarben receives the grid and four colour values;
        ' otherwise cells and rows get solid borders and vertically centred text. The per-column
        ' blocks below check ZEBRA_EIN themselves before applying their own fore and back colours.
        If BAR_Global.ZEBRA_EIN Then
            iBSuGrid_InitFarben(DRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            DRANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        ' The status text is cleared and the form repainted before the layout work starts.
        iBS_SetStatusText("")
        Me.Refresh()

        ' Only "PRO", "BIL" and "EIN" get a column scheme. Any other DRANZ_ART value skips
        ' straight to the row colouring, active-row colours and translation at the end. An
        ' exception inside any of the three Try blocks returns from the whole handler, so those
        ' later steps are skipped as well.
        If DRANZ_ART = "PRO" Then
            Try
                ' Only band 0 is configured column by column; the active-row colours near the end
                ' are the only setting applied to every band.
                Dim band As UltraGridBand = e.Layout.Bands(0)
                band.Override.HeaderClickAction = HeaderClickAction.SortMulti
                band.Override.HeaderAppearance.FontData.Bold = DefaultableBoolean.True
                band.LevelCount = 1
                band.Groups.Clear()
                band.GroupHeadersVisible = False
                band.Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns scales the widths assigned below proportionally to fill the
                ' grid. The fixed widths therefore act as relative weights rather than exact pixel
                ' sizes.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                ' Row selectors show the row index, and the header cell of the selector column
                ' shows the docs_32 image.
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenNeeded
                ' Synchronized sizing gives all rows the same height, and multi-line cells let
                ' long text wrap within that height.
                e.Layout.Override.RowSizing = RowSizing.Sychronized
                e.Layout.Override.CellMultiLine = DefaultableBoolean.True
                ' This line writes the default row height of the separate OZANZ grid, from
                ' ozanz_zh, while DRANZ's own height comes from dranz_zh two lines further down.
                OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh
                DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                DRANZ.DisplayLayout.Override.DefaultRowHeight = dranz_zh
                ' The first checked font-size menu item wins, tested from 9 up to 12 points. If
                ' none of tsm_09 to tsm_12 is checked, cells fall back to 8 points.
                If tsm_09.Checked Then
                    DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                ElseIf tsm_10.Checked Then
                    DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                ElseIf tsm_11.Checked Then
                    DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                ElseIf tsm_12.Checked Then
                    DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                Else
                    DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                End If

                ' Every column of band 0 is visited once. It is made read-only and put into group
                ' T1, then matched case-insensitively through ToLower against the known keys. Any
                ' key not listed falls to Case Else and is hidden, so a new data column stays
                ' invisible until it gets its own Case.
                Dim cols As ColumnEnumerator = band.Columns.GetEnumerator
                While cols.MoveNext
                    Dim col As UltraGridColumn = cols.Current

                    col.CellActivation = Activation.NoEdit
                    col.Group = band.Groups("T1")

                    Select Case col.Key.ToLower
                        ' Each known column gets a caption, a width weight, header and cell
                        ' alignment and the header colour, with row filtering off. The TLANZ cell
                        ' colours are applied only when ZEBRA_EIN is off. Level 0 matches the
                        ' single level set on the band above.
                        Case "doz"
                            col.Header.Caption = "Position"
                            col.Width = 100
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        ' Quantity and amount columns centre their header but right-align their
                        ' cells so that digits line up.
                        Case "lvm"
                            col.Header.Caption = "Menge ME"
                            col.Width = 100
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        Case "tex"
                            col.Header.Caption = "Kurztext"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        Case "bie"
                            col.Header.Caption = "Bieter"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        ' The same block pattern repeats for each remaining key; only caption,
                        ' width and alignment differ.
                        Case "ka_"
                            col.Header.Caption = "Kostenart"
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        Case "epa"
                            col.Header.Caption = "EP €"
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        Case "fak"
                            col.Header.Caption = "Faktor"
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        Case "epn"
                            col.Header.Caption = "EP €"
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        Case "gp_"
                            col.Header.Caption = "GP €"
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        Case "kom"
                            col.Header.Caption = "Kommentar"
                            col.Width = 100
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        Case Else
                            col.Hidden = True
                    End Select
                End While

                ' Visible positions are assigned in one running sequence, so DOZ ends at 0 and KOM
                ' at 9 with the other eight keys between them in the order written. If any of
                ' these ten keys is missing from the data, Columns(...) throws and the Catch
                ' returns from the handler.
                Dim spalte% = 0

                e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("LVM").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("BIE").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("KA_").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("EPA").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("FAK").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("EPN").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("KOM").Header.VisiblePosition = spalte
                spalte = spalte + 1

                ' Summaries are shown in a footer fixed at the bottom of the grid, without a
                ' caption and with no gap after it, in the WIF colours.
                e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.BottomFixed
                e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0
                e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

                Dim sum1 As SummarySettings = Nothing
                Dim sum2 As SummarySettings = Nothing

                ' Summaries are created only when the band has none yet. A layout that is
                ' initialised again and still holds the earlier summaries therefore does not get a
                ' second footer row of totals.
                If band.Summaries.Count = 0 Then
                    ' This sum is attached to the BIE column only to place a label in that
                    ' column's footer. Its DisplayFormat has no {0} placeholder, so the literal
                    ' text "Gesamtsumme €" is shown instead of the summed value.
                    sum1 = band.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("BIE"))
                    sum1.DisplayFormat = "Gesamtsumme €"
                    sum1.Appearance.TextHAlign = HAlign.Left
                    sum1.Appearance.TextVAlign = VAlign.Middle
                    sum1.Tag = ""
                    sum1.Appearance.BackColor = FARBE_WIF_H

                    sum2 = band.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("GP_"))
                    ' The GP_ total is formatted with grouping and exactly two decimals. For
                    ' example, 1234567.5 becomes 1,234,567.50, with the separators taken from the
                    ' current culture.
                    sum2.DisplayFormat = "{0:###,###,##0.00}"
                    sum2.Appearance.TextHAlign = HAlign.Right
                    sum2.Appearance.TextVAlign = VAlign.Middle
                    sum2.Tag = ""
                    sum2.Appearance.BackColor = FARBE_WIF_H
                    sum2.Appearance.BorderColor = FARBE_WIF_V
                Else
                    sum2 = band.Summaries(0)
                End If

            Catch ex As System.Exception
                Return
            End Try
        ElseIf DRANZ_ART = "BIL" Then
            Try
                Dim band As UltraGridBand = e.Layout.Bands(0)
                band.Override.HeaderClickAction = HeaderClickAction.SortMulti
                band.Override.HeaderAppearance.FontData.Bold = DefaultableBoolean.True
                band.LevelCount = 1
                band.Groups.Clear()
                band.GroupHeadersVisible = False
                band.Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenNeeded
                e.Layout.Override.RowSizing = RowSizing.Sychronized
                e.Layout.Override.CellMultiLine = DefaultableBoolean.True
                OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh
                DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                Dim cols As ColumnEnumerator = band.Columns.GetEnumerator
                While cols.MoveNext
                    Dim col As UltraGridColumn = cols.Current

                    col.CellActivation = Activation.NoEdit
                    col.Group = band.Groups("T1")

                    Select Case col.Key.ToLower
                        Case "bez"
                            ' The BEZ header takes its caption at runtime from the DD_GW control's
                            ' text, so the caption depends on whatever that control shows when the
                            ' layout is initialised.
                            col.Header.Caption = DD_GW.Text
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        Case "tel"
                            col.Header.Caption = "Telefon"
                            col.Width = 80
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        Case "mai"
                            col.Header.Caption = "Mail"
                            col.Width = 80
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        Case "ein"
                            col.Header.Caption = "Eingang"
                            col.Width = 80
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        Case "aus"
                            col.Header.Caption = "Ausgang"
                            col.Width = 80
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        Case "tex"
                            col.Header.Caption = "Kommentar"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        Case Else
                            col.Hidden = True
                    End Select
                End While

                ' BEZ is placed at position 0 and TEX at position 5, with TEL, MAI, EIN and AUS
                ' between them. A missing key throws into the Catch below, which returns from the
                ' handler.
                Dim spalte% = 0

                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("TEL").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("MAI").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("EIN").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("AUS").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = spalte
                spalte = spalte + 1

            Catch ex As System.Exception
                Return
            End Try
        ElseIf DRANZ_ART = "EIN" Then
            Try
                Dim band As UltraGridBand = e.Layout.Bands(0)
                band.Override.HeaderClickAction = HeaderClickAction.SortMulti
                band.Override.HeaderAppearance.FontData.Bold = DefaultableBoolean.True
                band.LevelCount = 1
                band.Groups.Clear()
                band.GroupHeadersVisible = False
                band.Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                ' Unlike the other two branches, the unqualified HeaderStyle here relies on the
                ' Infragistics.Win import to resolve.
                e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                e.Layout.Override.MaxSelectedCells = 10000
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenNeeded
                e.Layout.Override.RowSizing = RowSizing.Sychronized
                e.Layout.Override.CellMultiLine = DefaultableBoolean.False
                DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                e.Layout.Override.SelectTypeCell = SelectType.Extended
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.None
                e.Layout.Override.CellClickAction = CellClickAction.CellSelect
                DRANZ.DisplayLayout.Override.DefaultRowHeight = 25

                Dim cols As ColumnEnumerator = band.Columns.GetEnumerator
                While cols.MoveNext
                    Dim col As UltraGridColumn = cols.Current

                    col.CellActivation = Activation.NoEdit
                    col.Group = band.Groups("T1")

                    ' The Select has no Case Else, so a column not named here stays visible. The
                    ' If chain after the Select then decides what happens to it.
                    Select Case col.Key.ToLower
                        Case "doz"
                            col.Header.Caption = "Position"
                            col.Width = 80
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.ToolTipText = ""
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case "tex"
                            col.Header.Caption = "Kurztext"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.ToolTipText = ""
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case "lvm"
                            col.Header.Caption = "LV Menge"
                            col.Width = 100
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.ToolTipText = ""
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case "dim"
                            col.Header.Caption = "ME"
                            col.Width = 40
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.ToolTipText = ""
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case "eep"
                            col.Header.Caption = "EP Kalku"
                            col.Width = 100
                            col.Header.Appearance.TextHAlign = HAlign.Right
                            col.Header.ToolTipText = ""
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case "egp"
                            ' The captions "lation GP" and "eal GP" are used exactly as written.
                            ' Note that HeaderFarbe is the only colour set on these headers.
                            col.Header.Caption = "lation GP"
                            col.Width = 100
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.ToolTipText = ""
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case "nep"
                            col.Header.Caption = "EP Id"
                            col.Width = 100
                            col.Header.Appearance.TextHAlign = HAlign.Right
                            col.Header.ToolTipText = ""
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case "ngp"
                            col.Header.Caption = "eal GP"
                            col.Width = 100
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.ToolTipText = ""
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        ' OZ_ and LVN are hidden but stay in the data. OZ_ is still read later to
                        ' find the marker row.
                        Case "oz_", "lvn"
                            col.Hidden = True
                    End Select

                    Dim zä As Integer = 0

                    ' Columns already handled by the Select fall into the empty first branch and
                    ' keep their settings. HEP, HGP, MEP, MGP and any key containing "/kz" are
                    ' hidden. Every other column, such as one added per data set, is shown 100
                    ' wide, right-aligned and read-only, with filtering off.
                    If col.Key.ToLower = "doz" Or col.Key.ToLower = "tex" Or col.Key.ToLower = "lvm" Or col.Key.ToLower = "dim" Or col.Key.ToLower = "eep" Or _
                        col.Key.ToLower = "egp" Or col.Key.ToLower = "nep" Or col.Key.ToLower = "ngp" Or col.Key.ToLower = "oz_" Or col.Key.ToLower = "lvn" Then

                    ElseIf col.Key.ToLower = "hep" Or col.Key.ToLower = "hgp" Or col.Key.ToLower = "mep" Or col.Key.ToLower = "mgp" Or col.Key.ToLower.IndexOf("/kz") >= 0 Then
                        col.Hidden = True
                    Else
                        If zä = 0 Then
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            zä = 1
                        Else
                            col.Header.Appearance.TextHAlign = HAlign.Right
                            zä = 0
                        End If

                        col.Width = 100
                        ' This right alignment is applied after the zä toggle above, so it is the
                        ' header alignment every such extra column ends up with.
                        col.Header.Appearance.TextHAlign = HAlign.Right
                        col.Header.ToolTipText = ""
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False

                    End If

                End While

                ' Only the eight fixed columns get explicit positions, DOZ at 0 through NGP at 7.
                ' The extra visible columns keep their relative order after them.
                Dim spalte% = 0

                e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("LVM").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("DIM").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("EEP").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("EGP").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("NEP").Header.VisiblePosition = spalte
                spalte = spalte + 1
                e.Layout.Bands(0).Columns("NGP").Header.VisiblePosition = spalte
                spalte = spalte + 1

            Catch ex As System.Exception
                Return
            End Try
        End If

        ' Runs for every mode, including an unrecognised DRANZ_ART. A row whose OZ_ cell equals
        ' "XXXXX" is made bold in the WIF colours, and Exit For then ends the whole row loop. Rows
        ' after it are not coloured, and neither are that row's own flag cells. If reading OZ_
        ' fails, for example because the column is missing, the loop also ends.
        For Each row As UltraGridRow In DRANZ.Rows
            Try
                If row.Cells("OZ_").Value = "XXXXX" Then
                    row.Appearance.FontData.Bold = DefaultableBoolean.True
                    row.Appearance.ForeColor = FARBE_WIF_V
                    row.Appearance.BackColor = FARBE_WIF_H
                    Exit For
                End If
            Catch ex As System.Exception
                Exit For
            End Try
            ' Flag columns are found by position, not by key, in triples that start at index 13.
            ' The counter is raised by 3 before use, so the first pass reads flag cell 15 and
            ' colours cells 13 and 14, and the second reads 18 and colours 16 and 17. The walk
            ' stops at the first zero entry in anz_tab, after at most 101 entries.
            Dim farb_spx% = 12
            For x% = 0 To 100
                If anz_tab(x%) = 0 Then Exit For

                farb_spx% = farb_spx% + 3

                ' The trimmed flag text selects the colours of the two cells before it: "F" gives
                ' yellow on dim grey, "N" green on white and "H" red on white. Any other value
                ' leaves both cells unchanged. These lookups sit outside the Try above, so an
                ' index past the last column raises out of the handler.
                If iBSStr(row.Cells(farb_spx%).Value).Trim = "F" Then
                    row.Cells(farb_spx% - 2).Appearance.ForeColor = Color.Yellow
                    row.Cells(farb_spx% - 2).Appearance.BackColor = Color.DimGray
                    row.Cells(farb_spx% - 1).Appearance.ForeColor = Color.Yellow
                    row.Cells(farb_spx% - 1).Appearance.BackColor = Color.DimGray
                ElseIf iBSStr(row.Cells(farb_spx%).Value).Trim = "N" Then
                    row.Cells(farb_spx% - 2).Appearance.ForeColor = Color.Green
                    row.Cells(farb_spx% - 2).Appearance.BackColor = Color.White
                    row.Cells(farb_spx% - 1).Appearance.ForeColor = Color.Green
                    row.Cells(farb_spx% - 1).Appearance.BackColor = Color.White
                ElseIf iBSStr(row.Cells(farb_spx%).Value).Trim = "H" Then
                    row.Cells(farb_spx% - 2).Appearance.ForeColor = Color.Red
                    row.Cells(farb_spx% - 2).Appearance.BackColor = Color.White
                    row.Cells(farb_spx% - 1).Appearance.ForeColor = Color.Red
                    row.Cells(farb_spx% - 1).Appearance.BackColor = Color.White
                End If
            Next
        Next

        Try
            ' Active-row colours are set on every band, not just band 0. If this fails, the
            ' handler returns before the translation call.
            For Each band As UltraGridBand In DRANZ.DisplayLayout.Bands
                With band.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next
        Catch ex As Exception
            Return
        End Try

        'Übersetzen
        Call iBSTranslate.iBSTranslateGrid(DRANZ)
    End Sub

End Class
