' Sets up the MEANZ grid each time its layout is initialised and then colours and annotates its
' rows. It first applies grid-wide settings: zebra or solid borders, a single hidden group, row
' selectors and selection colours. It then gives each known column a caption, width and alignment
' by its key, hides every other column and fixes the visible column order. Next, each row is
' coloured and made bold or not according to its KZ_ flag and the checked menu items. Running
' subtotals are written into HEG for rows with formula number 23, and negative ERG/HEG values are
' highlighted. Last, a saved layout is loaded and the grid is translated.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.Report.Text
Imports Infragistics.Documents.Report.Table
Imports Infragistics.Documents.Report
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports GL.GLModule
Imports GL.iBSTranslate

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub MEANZ_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles MEANZ.InitializeLayout

        ' The status text is cleared and the form repainted at once, so the screen is redrawn
        ' before the long layout work below starts.
        iBS_SetStatusText("")

        Me.Refresh()

        ' ++++ Konfiguration: Zebra-Streifen
        If ZEBRA_EIN Then
            ' uGrid einfärben
            iBSuGrid_InitFarben(MEANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' With zebra striping off, the grid gets solid cell and row borders and vertically
            ' centred text instead of the stripe colours.
            MEANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            MEANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            MEANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        ' -------- ZEBRA -------- Ende

        Try

            ' A single group "T1" at one level is used so that every column can be placed into it
            ' at level 0 below. The groups are cleared first so a repeated initialisation does not
            ' meet an existing "T1" key. Group headers are hidden, so the grid still shows one
            ' plain header row.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With

            ' Grouping by dragging columns into the group-by box is hidden, so the rows always
            ' stay in their calculation order.
            e.Layout.GroupByBox.Hidden = True

            ' When tsm_GRID_FIX is checked, the fixed widths set per column below are kept.
            ' Otherwise every column is stretched or shrunk so that together they fill the grid's
            ' width.
            If tsm_GRID_FIX.Checked Then
                e.Layout.AutoFitStyle = AutoFitStyle.None
            Else
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            End If

            ' Empty rows are drawn below the data, so a short sheet still fills the grid area.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            ' The row selector shows each row's index number. The header of the row selector
            ' column gets the docs_32 image.
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' At most 1000 rows can be selected at once.
            e.Layout.Override.MaxSelectedRows = 1000

            e.Layout.Override.ShowInkButton = ShowInkButton.Always

            ' The selection overlay settings decide how the selected cells are drawn for the
            ' extended cell selection set just below. The border thickness comes from
            ' ActiveCellBorderThickness.
            With MEANZ.DisplayLayout
                .SelectionOverlayBorderColor = Color.DarkBlue
                .SelectionOverlayBorderThickness = ActiveCellBorderThickness
                .SelectionOverlayColor = SystemColors.Highlight
            End With
            e.Layout.Override.SelectTypeCell = SelectType.Extended

            ' Hot tracking shows the cell under the mouse in dark blue text on light blue.
            With MEANZ.DisplayLayout.Override
                .HotTrackCellAppearance.ForeColor = Color.DarkBlue
                .HotTrackCellAppearance.BackColor = Color.LightBlue
            End With

            ' Every row gets a default height of 25 pixels.
            MEANZ.DisplayLayout.Override.DefaultRowHeight = 25

            With e.Layout.Bands(0)

                Dim pos As Int32

                For Each SP As UltraGridColumn In .Columns
                    ' Every column's cells are disabled, so the grid cannot be edited in place.
                    ' Every column is also put into group T1, which is required before its Level
                    ' can be set.
                    SP.CellActivation = Activation.Disabled
                    SP.Group = .Groups("T1")

                    ' The column key is lowered before matching, so "BNR", "bnr" or "Bnr" all hit
                    ' the same case. Any key not listed falls to Case Else and is hidden.
                    Select Case SP.Key.ToLower

                        Case "bnr"
                            ' The caption carries the sheet's row count from dtKABMED, so with 12
                            ' rows it reads LB_Blatt followed by " [12]". The count is only
                            ' refreshed when the layout is initialised again.
                            SP.Header.Caption = LB_Blatt & " [" & dtKABMED.Rows.Count & "]"
                            SP.Header.Appearance.TextHAlign = HAlign.Center
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            SP.Width = 50
                            SP.CellAppearance.TextHAlign = HAlign.Left
                            ' A custom cell background is applied only when MEANZ_HR + MEANZ_HG +
                            ' MEANZ_HB is above zero. So 0,0,0 means "no colour", while for
                            ' example 240,240,240 (sum 720) gives a light grey. The same check
                            ' repeats for every visible column below.
                            If (MEANZ_HR + MEANZ_HG + MEANZ_HB) > 0 Then SP.CellAppearance.BackColor = Color.FromArgb(255, MEANZ_HR, MEANZ_HG, MEANZ_HB)
                            SP.AllowRowFiltering = DefaultableBoolean.True
                            SP.Level = 0

                        Case "kz_"
                            SP.Header.Caption = "Kz"
                            ' Only the KZ_, KOM and FNR columns, out of those shown here, allow
                            ' row filtering together with BNR, KTR and GRA. The numeric result
                            ' columns do not.
                            SP.Header.ToolTipText = "Kennzeichen der Rechenzeile: *=Kommentar, H=Hilfsrechnung, Z=Zwischensumme"
                            SP.Header.Appearance.TextHAlign = HAlign.Center
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.Width = 20
                            SP.CellAppearance.TextHAlign = HAlign.Center
                            SP.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            If (MEANZ_HR + MEANZ_HG + MEANZ_HB) > 0 Then SP.CellAppearance.BackColor = Color.FromArgb(255, MEANZ_HR, MEANZ_HG, MEANZ_HB)
                            SP.AllowRowFiltering = DefaultableBoolean.True
                            SP.Level = 0

                        Case "kom"
                            SP.Header.Caption = "Kom."
                            SP.Header.ToolTipText = "Kurzkommentar [max. 9 Stellen]"
                            SP.Header.Appearance.TextHAlign = HAlign.Left
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.Width = 50
                            SP.CellAppearance.TextHAlign = HAlign.Left
                            If (MEANZ_HR + MEANZ_HG + MEANZ_HB) > 0 Then SP.CellAppearance.BackColor = Color.FromArgb(255, MEANZ_HR, MEANZ_HG, MEANZ_HB)
                            SP.AllowRowFiltering = DefaultableBoolean.True
                            SP.Level = 0

                        Case "fak"
                            SP.Header.Caption = "Faktor"
                            SP.Header.ToolTipText = "Faktor: Mit diesem Faktor wird das errechnete Ergebnis multipliziert."
                            SP.Header.Appearance.TextHAlign = HAlign.Center
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.Width = 50
                            SP.CellAppearance.TextHAlign = HAlign.Right
                            If (MEANZ_HR + MEANZ_HG + MEANZ_HB) > 0 Then SP.CellAppearance.BackColor = Color.FromArgb(255, MEANZ_HR, MEANZ_HG, MEANZ_HB)
                            SP.AllowRowFiltering = DefaultableBoolean.False
                            SP.Level = 0

                        Case "fnr"
                            SP.Header.Caption = "Nr"
                            SP.Header.ToolTipText = "Formelnummer"
                            SP.Header.Appearance.TextHAlign = HAlign.Left
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.Width = 20
                            SP.CellAppearance.TextHAlign = HAlign.Left
                            If (MEANZ_HR + MEANZ_HG + MEANZ_HB) > 0 Then SP.CellAppearance.BackColor = Color.FromArgb(255, MEANZ_HR, MEANZ_HG, MEANZ_HB)
                            SP.AllowRowFiltering = DefaultableBoolean.True
                            SP.Level = 0

                        Case "tek"
                            ' The TEK caption is taken from the B_TERM control's current text, so
                            ' it follows whatever that control shows when the layout is built.
                            SP.Header.Caption = B_TERM.Text
                            SP.Header.Appearance.TextHAlign = HAlign.Center
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.Width = 200
                            SP.CellAppearance.TextHAlign = HAlign.Left
                            If (MEANZ_HR + MEANZ_HG + MEANZ_HB) > 0 Then SP.CellAppearance.BackColor = Color.FromArgb(255, MEANZ_HR, MEANZ_HG, MEANZ_HB)
                            SP.AllowRowFiltering = DefaultableBoolean.False
                            SP.Level = 0

                        Case "heg"
                            SP.Header.Caption = "Hilfsrechnung"
                            SP.Header.Appearance.TextHAlign = HAlign.Center
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.Width = 60
                            SP.CellAppearance.TextHAlign = HAlign.Right
                            If (MEANZ_HR + MEANZ_HG + MEANZ_HB) > 0 Then SP.CellAppearance.BackColor = Color.FromArgb(255, MEANZ_HR, MEANZ_HG, MEANZ_HB)
                            SP.AllowRowFiltering = DefaultableBoolean.False
                            SP.Level = 0

                        Case "erg"
                            SP.Header.Caption = "Ergebnis"
                            SP.Header.Appearance.TextHAlign = HAlign.Center
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.Width = 60
                            SP.CellAppearance.TextHAlign = HAlign.Right
                            If (MEANZ_HR + MEANZ_HG + MEANZ_HB) > 0 Then SP.CellAppearance.BackColor = Color.FromArgb(255, MEANZ_HR, MEANZ_HG, MEANZ_HB)
                            SP.AllowRowFiltering = DefaultableBoolean.False
                            SP.Level = 0

                        Case "zsu"
                            SP.Header.Caption = "Summe"
                            SP.Header.ToolTipText = "Zwischensumme der Ergebnisse bis zum Kennzeichen 'Z'"
                            SP.Header.Appearance.TextHAlign = HAlign.Center
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.Width = 60
                            SP.CellAppearance.TextHAlign = HAlign.Right
                            SP.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            If (MEANZ_HR + MEANZ_HG + MEANZ_HB) > 0 Then SP.CellAppearance.BackColor = Color.FromArgb(255, MEANZ_HR, MEANZ_HG, MEANZ_HB)
                            SP.AllowRowFiltering = DefaultableBoolean.False
                            SP.Level = 0

                        ' ADR uses the LB_Adresse caption. Its tooltip tells the user how rows are
                        ' deleted.
                        Case "adr"
                            SP.Header.Caption = LB_Adresse
                            SP.Header.ToolTipText = "Löschen von Ansätzen: Zeilen markieren, dann 'Entf'-Taste oder Rechtsklick"
                            SP.Header.Appearance.TextHAlign = HAlign.Center
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.Width = 50
                            SP.CellAppearance.TextHAlign = HAlign.Center
                            If (MEANZ_HR + MEANZ_HG + MEANZ_HB) > 0 Then SP.CellAppearance.BackColor = Color.FromArgb(255, MEANZ_HR, MEANZ_HG, MEANZ_HB)
                            SP.AllowRowFiltering = DefaultableBoolean.False
                            SP.Level = 0

                        Case "ktr"
                            ' KTR is shown only while the TSDD_KTR item is visible. The
                            ' repositioning block below tests the same condition, so both places
                            ' must change together.
                            If TSDD_KTR.Visible Then
                                SP.Header.Caption = "Ktr"
                                SP.Header.Appearance.TextHAlign = HAlign.Left
                                SP.Header.Appearance.BackColor = HeaderFarbe
                                SP.Header.ToolTipText = "Nummer des Kostenträgers"
                                SP.Width = 50
                                SP.CellAppearance.TextHAlign = HAlign.Left
                                If (MEANZ_HR + MEANZ_HG + MEANZ_HB) > 0 Then SP.CellAppearance.BackColor = Color.FromArgb(255, MEANZ_HR, MEANZ_HG, MEANZ_HB)
                                SP.AllowRowFiltering = DefaultableBoolean.True
                                SP.Level = 0
                            Else
                                SP.Hidden = True
                            End If

                        Case "anr"
                            ' ANR is shown only when Anzeige_ARNR is set. The position block below
                            ' uses the same flag to decide whether ANR takes a position.
                            If Anzeige_ARNR Then
                                SP.Header.Caption = "Nr."
                                SP.Header.Appearance.TextHAlign = HAlign.Left
                                SP.Header.Appearance.BackColor = HeaderFarbe
                                SP.Header.ToolTipText = "Abschlagsnummer"
                                SP.Width = 20
                                SP.CellAppearance.TextHAlign = HAlign.Left
                                If (MEANZ_HR + MEANZ_HG + MEANZ_HB) > 0 Then SP.CellAppearance.BackColor = Color.FromArgb(255, MEANZ_HR, MEANZ_HG, MEANZ_HB)
                                SP.AllowRowFiltering = DefaultableBoolean.False
                                SP.Level = 0
                            Else
                                SP.Hidden = True
                            End If

                        Case "gra"
                            SP.Header.Caption = "Grafik"
                            SP.Header.ToolTipText = "Pfadname der Grafikdatei (Bild...)"
                            SP.Header.Appearance.TextHAlign = HAlign.Center
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.Width = 100
                            SP.CellAppearance.TextHAlign = HAlign.Center
                            If (MEANZ_HR + MEANZ_HG + MEANZ_HB) > 0 Then SP.CellAppearance.BackColor = Color.FromArgb(255, MEANZ_HR, MEANZ_HG, MEANZ_HB)
                            SP.AllowRowFiltering = DefaultableBoolean.False
                            SP.Level = 0

                        Case Else
                            ' Unknown columns are not only hidden but also removed from the column
                            ' chooser, so the user cannot show them again from there.
                            SP.Hidden = True
                            SP.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select

                Next

                ' Spalten neu positionieren
                pos = 0
                ' The visible order is set by hand: BNR at 0 through ADR at 9. KTR and ANR take
                ' the next slots only when they are shown. GRA therefore ends at 10 when both are
                ' hidden, at 11 when one is shown and at 12 when both are shown. A missing key
                ' here throws and lands in the Catch below.
                e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("KZ_").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("KOM").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("FAK").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("FNR").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("TEK").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("HEG").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("ERG").Header.VisiblePosition = pos
                pos += 1
                e.Layout.Bands(0).Columns("ZSU").Header.VisiblePosition = pos
                pos += 1

                e.Layout.Bands(0).Columns("ADR").Header.VisiblePosition = pos
                pos += 1
                If TSDD_KTR.Visible Then
                    e.Layout.Bands(0).Columns("KTR").Header.VisiblePosition = pos
                    pos += 1
                End If
                If Anzeige_ARNR Then
                    e.Layout.Bands(0).Columns("ANR").Header.VisiblePosition = pos
                    pos += 1
                End If
                e.Layout.Bands(0).Columns("GRA").Header.VisiblePosition = pos
                pos += 1
            End With

        Catch Excp As Exception
            ' Any error in the column setup is handed to GL.Fehlermeldung with the current stack
            ' trace. The method then returns, so row colouring, subtotals, negative highlighting,
            ' layout loading and translation are all skipped for this initialisation.
            Dim stack As New StackTrace()
            Dim MyErrorHandler As GL.Fehlermeldung = New GL.Fehlermeldung(stack, Excp, False, "")
            Exit Sub
        End Try

        ' The active-row colours AKT_ZEILE_V/AKT_ZEILE_H are applied to every band only when zebra
        ' striping is on.
        If ZEBRA_EIN Then

            Try
                For Each vBand As UltraGridBand In MEANZ.DisplayLayout.Bands
                    With vBand.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next

            Catch Excp As Exception
                ' A failure here also leaves the method early, before any row is coloured.
                Dim stack As New StackTrace()
                Dim MyErrorHandler As GL.Fehlermeldung = New GL.Fehlermeldung(stack, Excp, False, "")
                Exit Sub
            End Try
        End If

        ' With the "standard" colour chosen for helper rows, every row flagged "H" gets black text
        ' on Cornsilk in all thirteen listed cells. HIL_FARBE becomes Color.Empty below in this
        ' case, so the later pass leaves this Cornsilk in place. Cells of hidden KTR/ANR columns
        ' are coloured too.
        If tsm_HIL_Standard.Checked Then
            For Each ZEILE As UltraGridRow In MEANZ.Rows
                If ZEILE.Cells("KZ_").Value = "H" Then
                    ZEILE.Cells("BNR").Appearance.ForeColor = Color.Black
                    ZEILE.Cells("BNR").Appearance.BackColor = Color.Cornsilk
                    ZEILE.Cells("KZ_").Appearance.ForeColor = Color.Black
                    ZEILE.Cells("KZ_").Appearance.BackColor = Color.Cornsilk
                    ZEILE.Cells("KOM").Appearance.ForeColor = Color.Black
                    ZEILE.Cells("KOM").Appearance.BackColor = Color.Cornsilk
                    ZEILE.Cells("FAK").Appearance.ForeColor = Color.Black
                    ZEILE.Cells("FAK").Appearance.BackColor = Color.Cornsilk
                    ZEILE.Cells("FNR").Appearance.ForeColor = Color.Black
                    ZEILE.Cells("FNR").Appearance.BackColor = Color.Cornsilk
                    ZEILE.Cells("TEK").Appearance.ForeColor = Color.Black
                    ZEILE.Cells("TEK").Appearance.BackColor = Color.Cornsilk
                    ZEILE.Cells("HEG").Appearance.ForeColor = Color.Black
                    ZEILE.Cells("HEG").Appearance.BackColor = Color.Cornsilk
                    ZEILE.Cells("ERG").Appearance.ForeColor = Color.Black
                    ZEILE.Cells("ERG").Appearance.BackColor = Color.Cornsilk
                    ZEILE.Cells("ZSU").Appearance.ForeColor = Color.Black
                    ZEILE.Cells("ZSU").Appearance.BackColor = Color.Cornsilk
                    ZEILE.Cells("ADR").Appearance.ForeColor = Color.Black
                    ZEILE.Cells("ADR").Appearance.BackColor = Color.Cornsilk
                    ZEILE.Cells("KTR").Appearance.ForeColor = Color.Black
                    ZEILE.Cells("KTR").Appearance.BackColor = Color.Cornsilk
                    ZEILE.Cells("ANR").Appearance.ForeColor = Color.Black
                    ZEILE.Cells("ANR").Appearance.BackColor = Color.Cornsilk
                    ZEILE.Cells("GRA").Appearance.ForeColor = Color.Black
                    ZEILE.Cells("GRA").Appearance.BackColor = Color.Cornsilk
                End If
            Next
        End If

        ' For each row kind, the first checked menu item wins, and "Standard" maps to Color.Empty,
        ' meaning "leave the colour alone". If no item is checked, the variable keeps its default
        ' value, which equals Color.Empty, so it acts like "Standard".
        Dim NOR_FARBE As Color      ' Normale Farbe
        If tsm_NOR_Standard.Checked Then
            NOR_FARBE = Color.Empty
        ElseIf tsm_NOR_Honeydew.Checked Then
            NOR_FARBE = Color.Honeydew
        ElseIf tsm_NOR_LightBlue.Checked Then
            NOR_FARBE = Color.LightBlue
        ElseIf tsm_NOR_LightGray.Checked Then
            NOR_FARBE = Color.LightGray
        ElseIf tsm_NOR_LightGreen.Checked Then
            NOR_FARBE = Color.LightGreen
        ElseIf tsm_NOR_LightYellow.Checked Then
            NOR_FARBE = Color.LightYellow
        ElseIf tsm_NOR_Pink.Checked Then
            NOR_FARBE = Color.Pink
        ElseIf tsm_NOR_WhiteSmoke.Checked Then
            NOR_FARBE = Color.WhiteSmoke
        ElseIf tsm_NOR_LavenderBlush.Checked Then
            NOR_FARBE = Color.LavenderBlush
        ElseIf tsm_NOR_Violet.Checked Then
            NOR_FARBE = Color.Violet
        ElseIf tsm_NOR_Wheat.Checked Then
            NOR_FARBE = Color.Wheat
        ElseIf tsm_NOR_MintCream.Checked Then
            NOR_FARBE = Color.MintCream
        End If

        ' Colour for helper rows (KZ_ = "H"). Note that tsm_HIL_Standard also drives the Cornsilk
        ' pass above.
        Dim HIL_FARBE As Color      ' Hilfsrechnung
        If tsm_HIL_Standard.Checked Then
            HIL_FARBE = Color.Empty
        ElseIf tsm_HIL_Honeydew.Checked Then
            HIL_FARBE = Color.Honeydew
        ElseIf tsm_HIL_WhiteSmoke.Checked Then
            HIL_FARBE = Color.WhiteSmoke
        ElseIf tsm_HIL_Wheat.Checked Then
            HIL_FARBE = Color.Wheat
        ElseIf tsm_HIL_Gray.Checked Then
            HIL_FARBE = Color.Gray
        ElseIf tsm_HIL_LightGray.Checked Then
            HIL_FARBE = Color.LightGray
        ElseIf tsm_HIL_LigthGreen.Checked Then
            HIL_FARBE = Color.LightGreen
        ElseIf tsm_HIL_Pink.Checked Then
            HIL_FARBE = Color.Pink
        ElseIf tsm_HIL_Red.Checked Then
            HIL_FARBE = Color.Red
        ElseIf tsm_HIL_Yellow.Checked Then
            HIL_FARBE = Color.Yellow
        ElseIf tsm_HIL_CornflowerBlue.Checked Then
            HIL_FARBE = Color.CornflowerBlue
        ElseIf tsm_HIL_Violet.Checked Then
            HIL_FARBE = Color.Violet
        ElseIf tsm_HIL_MintCream.Checked Then
            HIL_FARBE = Color.MintCream
        End If

        ' Colour for comment rows (KZ_ = "*").
        Dim KOM_FARBE As Color      ' Kommentarfarbe
        If tsm_KOM_Standard.Checked Then
            KOM_FARBE = Color.Empty
        ElseIf tsm_KOM_Gray.Checked Then
            KOM_FARBE = Color.Gray
        ElseIf tsm_KOM_Honeydew.Checked Then
            KOM_FARBE = Color.Honeydew
        ElseIf tsm_KOM_WhiteSmoke.Checked Then
            KOM_FARBE = Color.WhiteSmoke
        ElseIf tsm_KOM_Wheat.Checked Then
            KOM_FARBE = Color.Wheat
        ElseIf tsm_KOM_LightGray.Checked Then
            KOM_FARBE = Color.LightGray
        ElseIf tsm_KOM_LigthGreen.Checked Then
            KOM_FARBE = Color.LightGreen
        ElseIf tsm_KOM_Pink.Checked Then
            KOM_FARBE = Color.Pink
        ElseIf tsm_KOM_Red.Checked Then
            KOM_FARBE = Color.Red
        ElseIf tsm_KOM_Yellow.Checked Then
            KOM_FARBE = Color.Yellow
        ElseIf tsm_KOM_CornflowerBlue.Checked Then
            KOM_FARBE = Color.CornflowerBlue
        ElseIf tsm_KOM_Violet.Checked Then
            KOM_FARBE = Color.Violet
        ElseIf tsm_KOM_MintCream.Checked Then
            KOM_FARBE = Color.MintCream
        End If

        ' Colour for subtotal rows (KZ_ = "Z").
        Dim SUM_FARBE As Color      ' Summenfarbe
        If tsm_SUM_Standard.Checked Then
            SUM_FARBE = Color.Empty
        ElseIf tsm_SUM_Honeydew.Checked Then
            SUM_FARBE = Color.Honeydew
        ElseIf tsm_SUM_LightBlue.Checked Then
            SUM_FARBE = Color.LightBlue
        ElseIf tsm_SUM_LightGray.Checked Then
            SUM_FARBE = Color.LightGray
        ElseIf tsm_SUM_LightGreen.Checked Then
            SUM_FARBE = Color.LightGreen
        ElseIf tsm_SUM_LightYellow.Checked Then
            SUM_FARBE = Color.LightYellow
        ElseIf tsm_SUM_Pink.Checked Then
            SUM_FARBE = Color.Pink
        ElseIf tsm_SUM_WhiteSmoke.Checked Then
            SUM_FARBE = Color.WhiteSmoke
        ElseIf tsm_SUM_LavenderBlush.Checked Then
            SUM_FARBE = Color.LavenderBlush
        ElseIf tsm_SUM_Violet.Checked Then
            SUM_FARBE = Color.Violet
        ElseIf tsm_SUM_Wheat.Checked Then
            SUM_FARBE = Color.Wheat
        ElseIf tsm_SUM_MintCream.Checked Then
            SUM_FARBE = Color.MintCream
        End If

        ' -----------------------
        Dim HILSUM As Decimal = 0                       ' Hilfssumme

        ' A single pass over all rows does two jobs. It sets each row's bold state and background
        ' from its KZ_ flag (H, *, Z or any other value as a normal row), and it builds the
        ' running subtotal for formula-23 rows. Bold is set on the whole row, so every row is set
        ' explicitly to bold or not bold.
        For Each ZEILE As UltraGridRow In MEANZ.Rows
            If ZEILE.Cells("KZ_").Value = "H" Then
                ' Hilfsrechnung
                If tsm_HIL_FETT.Checked Then
                    ZEILE.CellAppearance.FontData.Bold = DefaultableBoolean.True    ' FETT
                Else
                    ZEILE.CellAppearance.FontData.Bold = DefaultableBoolean.False    ' nicht FETT
                End If
                ' Only a real colour is painted. With Color.Empty the cells keep whatever
                ' background the column setup or the Cornsilk pass gave them.
                If HIL_FARBE <> Color.Empty Then
                    ZEILE.Cells("BNR").Appearance.BackColor = HIL_FARBE
                    ZEILE.Cells("KZ_").Appearance.BackColor = HIL_FARBE
                    ZEILE.Cells("KOM").Appearance.BackColor = HIL_FARBE
                    ZEILE.Cells("FAK").Appearance.BackColor = HIL_FARBE
                    ZEILE.Cells("FNR").Appearance.BackColor = HIL_FARBE
                    ZEILE.Cells("TEK").Appearance.BackColor = HIL_FARBE
                    ZEILE.Cells("HEG").Appearance.BackColor = HIL_FARBE
                    ZEILE.Cells("ERG").Appearance.BackColor = HIL_FARBE
                    ZEILE.Cells("ZSU").Appearance.BackColor = HIL_FARBE
                    ZEILE.Cells("ADR").Appearance.BackColor = HIL_FARBE
                    ZEILE.Cells("KTR").Appearance.BackColor = HIL_FARBE
                    ZEILE.Cells("ANR").Appearance.BackColor = HIL_FARBE
                    ZEILE.Cells("GRA").Appearance.BackColor = HIL_FARBE
                End If
            ElseIf ZEILE.Cells("KZ_").Value = "*" Then
                ' Kommentar
                If tsm_KOM_FETT.Checked Then
                    ZEILE.CellAppearance.FontData.Bold = DefaultableBoolean.True    ' FETT
                Else
                    ZEILE.CellAppearance.FontData.Bold = DefaultableBoolean.False    ' nicht FETT
                End If
                If KOM_FARBE <> Color.Empty Then
                    ZEILE.Cells("BNR").Appearance.BackColor = KOM_FARBE
                    ZEILE.Cells("KZ_").Appearance.BackColor = KOM_FARBE
                    ZEILE.Cells("KOM").Appearance.BackColor = KOM_FARBE
                    ZEILE.Cells("FAK").Appearance.BackColor = KOM_FARBE
                    ZEILE.Cells("FNR").Appearance.BackColor = KOM_FARBE
                    ZEILE.Cells("TEK").Appearance.BackColor = KOM_FARBE
                    ZEILE.Cells("HEG").Appearance.BackColor = KOM_FARBE
                    ZEILE.Cells("ERG").Appearance.BackColor = KOM_FARBE
                    ZEILE.Cells("ZSU").Appearance.BackColor = KOM_FARBE
                    ZEILE.Cells("ADR").Appearance.BackColor = KOM_FARBE
                    ZEILE.Cells("KTR").Appearance.BackColor = KOM_FARBE
                    ZEILE.Cells("ANR").Appearance.BackColor = KOM_FARBE
                    ZEILE.Cells("GRA").Appearance.BackColor = KOM_FARBE
                End If

            ElseIf ZEILE.Cells("KZ_").Value = "Z" Then
                ' Summenzeile
                If tsm_SUM_FETT.Checked Then
                    ZEILE.CellAppearance.FontData.Bold = DefaultableBoolean.True    ' FETT
                Else
                    ZEILE.CellAppearance.FontData.Bold = DefaultableBoolean.False    ' nicht FETT
                End If
                If SUM_FARBE <> Color.Empty Then
                    ZEILE.Cells("BNR").Appearance.BackColor = SUM_FARBE
                    ZEILE.Cells("KZ_").Appearance.BackColor = SUM_FARBE
                    ZEILE.Cells("KOM").Appearance.BackColor = SUM_FARBE
                    ZEILE.Cells("FAK").Appearance.BackColor = SUM_FARBE
                    ZEILE.Cells("FNR").Appearance.BackColor = SUM_FARBE
                    ZEILE.Cells("TEK").Appearance.BackColor = SUM_FARBE
                    ZEILE.Cells("HEG").Appearance.BackColor = SUM_FARBE
                    ZEILE.Cells("ERG").Appearance.BackColor = SUM_FARBE
                    ZEILE.Cells("ZSU").Appearance.BackColor = SUM_FARBE
                    ZEILE.Cells("ADR").Appearance.BackColor = SUM_FARBE
                    ZEILE.Cells("KTR").Appearance.BackColor = SUM_FARBE
                    ZEILE.Cells("ANR").Appearance.BackColor = SUM_FARBE
                    ZEILE.Cells("GRA").Appearance.BackColor = SUM_FARBE
                End If

            Else
                ' normale Berechnungszeilen
                If tsm_NOR_FETT.Checked Then
                    ZEILE.CellAppearance.FontData.Bold = DefaultableBoolean.True    ' FETT
                Else
                    ZEILE.CellAppearance.FontData.Bold = DefaultableBoolean.False    ' nicht FETT
                End If
                ' A normal-row colour overrides the per-column MEANZ_HR/HG/HB background set
                ' during column setup for these cells.
                If NOR_FARBE <> Color.Empty Then
                    ' Einfärbung Norm-Zeile
                    ZEILE.Cells("BNR").Appearance.BackColor = NOR_FARBE
                    ZEILE.Cells("KZ_").Appearance.BackColor = NOR_FARBE
                    ZEILE.Cells("KOM").Appearance.BackColor = NOR_FARBE
                    ZEILE.Cells("FAK").Appearance.BackColor = NOR_FARBE
                    ZEILE.Cells("FNR").Appearance.BackColor = NOR_FARBE
                    ZEILE.Cells("TEK").Appearance.BackColor = NOR_FARBE
                    ZEILE.Cells("HEG").Appearance.BackColor = NOR_FARBE
                    ZEILE.Cells("ERG").Appearance.BackColor = NOR_FARBE
                    ZEILE.Cells("ZSU").Appearance.BackColor = NOR_FARBE
                    ZEILE.Cells("ADR").Appearance.BackColor = NOR_FARBE
                    ZEILE.Cells("KTR").Appearance.BackColor = NOR_FARBE
                    ZEILE.Cells("ANR").Appearance.BackColor = NOR_FARBE
                    ZEILE.Cells("GRA").Appearance.BackColor = NOR_FARBE
                End If

            End If
            ' -------- Erzeugen Zwischensummen hinter "!ZU.." / "ZU.." --------
            If iBSInt(ZEILE.Cells("FNR").Value) = 23 Then   ' Textzeile "!ZU.." erkannt!
                ' Each formula-23 row adds its own value to HILSUM: HEG for helper rows, ERG for
                ' all others. Rows with any other formula number neither add to nor reset the sum.
                ' So the subtotal covers only the formula-23 rows since the last reset.
                If ZEILE.Cells("KZ_").Value = "H" Then
                    ' Hilfssumme 
                    HILSUM += iBSDec(ZEILE.Cells("HEG").Value)
                Else
                    ' normale Ergebnissumme
                    HILSUM += iBSDec(ZEILE.Cells("ERG").Value)
                End If

                ' A formula-23 row whose TEK contains "=" closes the subtotal. Its own value is
                ' added first, then the sum is written into its HEG cell and HILSUM goes back to
                ' 0. Example: formula-23 rows with ERG 10, HEG 5 (an "H" row) and then ERG 2 with
                ' "=" give 17, shown as 17.000. The group and decimal separators follow the
                ' current culture.
                If iBSStr(ZEILE.Cells("TEK").Value).IndexOf("=") >= 0 Then
                    ' Berechnungen nachfolgend ... "!ZU.." --- "ZU.."; "!" am Anfang wird nicht angezeigt 
                    ZEILE.Cells("HEG").Value = HILSUM.ToString("###,###,##0.000") ' und Hilfsergebnis eintragen
                    ' The written subtotal is marked PeachPuff. The negative check below may still
                    ' recolour it if the sum is below zero.
                    ZEILE.Cells("HEG").Appearance.BackColor = Color.PeachPuff
                    HILSUM = 0.0                                                             ' Hilfssumme auf "0" = "neue Zwischensumme"
                End If
            End If
        Next

        ' Negative Zahlen in ERG/HEG kennzeichnen
        For Each ZEILE As UltraGridRow In MEANZ.Rows
            ' This runs after the subtotal pass, so a negative subtotal written into HEG is caught
            ' here too. The FARBE_HIS_V/FARBE_HIS_H colours override any row or PeachPuff colour
            ' set before.
            If iBSDec(ZEILE.Cells("ERG").Value) < 0 Then
                ZEILE.Cells("ERG").Appearance.ForeColor = FARBE_HIS_V
                ZEILE.Cells("ERG").Appearance.BackColor = FARBE_HIS_H
            End If
            If iBSDec(ZEILE.Cells("HEG").Value) < 0 Then
                ZEILE.Cells("HEG").Appearance.ForeColor = FARBE_HIS_V
                ZEILE.Cells("HEG").Appearance.BackColor = FARBE_HIS_H
            End If
            ' Bold for ERG and ZSU is only ever switched on here. When the item is unchecked, no
            ' cell-level bold is set, and the row-level bold chosen above decides.
            If tsm_ERG_FETT.Checked Then
                ZEILE.Cells("ERG").Appearance.FontData.Bold = DefaultableBoolean.True
                ZEILE.Cells("ZSU").Appearance.FontData.Bold = DefaultableBoolean.True
            End If
        Next

        ' The saved layout is loaded only when layout management is enabled for MEANZ. It runs
        ' after all defaults above, so whatever it applies takes effect after them.
        If MEANZ.iBSLayoutVerwalten Then MEANZ.iBSLayoutLaden()

        ' Übersetzung einbinden --------------------------------
        iBSTranslateGrid(MEANZ)

    End Sub


End Class
