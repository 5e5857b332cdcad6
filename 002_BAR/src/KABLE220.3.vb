' Sets up the EKANZ position grid each time its InitializeLayout event fires. First comes a global
' styling path chosen by ZEBRA_EIN. Then band 0 gets a single hidden group, selection and
' hot-track looks, a row height and a font size taken from the tsm_09 to tsm_12 menu items. Next,
' each known column gets its caption, width, alignment, filtering and edit rights, and its order
' depends on CB_KA. The handler ends by setting active-row colours in zebra mode, loading a stored
' layout when layout management is on, and translating the grid.
Imports CYLARIA.ENTW
Partial Friend Class KABLE220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '#Region "Gridfunktionen"
    '****************************************************************************************'
    '* Name.......: EKANZ_InitializeLayout                                                  *'
    '* Funktion...: Grid für die Positionsanzeige wird aufgebaut                            *'
    '* erstellt...: 25.05.07                                                                *'
    '****************************************************************************************'
    Private Sub EKANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles EKANZ.InitializeLayout
        ' The status text is cleared and the form repainted before any layout work starts. The
        ' user sees an empty status line while the grid is being rebuilt.
        Me.iBS_SetStatusText("")
        Me.Refresh()
        ' ZEBRA_EIN switches between two styling modes. When it is set, four colour values go to
        ' the shared helper, and every column branch below skips its own fore and back colours so
        ' the helper's colours are not overwritten. When it is off, solid cell and row borders
        ' with vertically centred text are set here, and each column later gets TLANZ_FARBE_V and
        ' TLANZ_FARBE_H.
        If ZEBRA_EIN Then
            BAR_Subs.iBSuGrid_InitFarben(EKANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            EKANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            EKANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            EKANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        ' Any exception in band configuration ends up in the catch below. That catch reports the
        ' error and leaves the handler, so the active-row colours, the stored-layout load and the
        ' translation at the end are all skipped for that run.
        Try
            ' Only band 0 is configured in this block. Every column key used below by name (MAR,
            ' KA_, ART and the rest) must exist in that band. If one is missing, the indexer
            ' throws and the catch ends the handler with the grid only partly set up.
            With e.Layout.Bands(0)
                ' Gruppierungen definieren
                .LevelCount = 1
                ' Groups are cleared before T1 is added. Each run of this handler therefore starts
                ' with exactly one group, and every column is later assigned to it.
                .Groups.Clear()
                ' The group header is hidden and LevelCount is 1. The group T1 only holds all
                ' columns on a single row level and is never visible as a header.
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                ' Gruppierungsbox ausblenden
                e.Layout.GroupByBox.Hidden = True
                ' With ResizeAllColumns, the grid scales columns to fill its width. The pixel
                ' widths set per column below therefore act as proportions, not fixed sizes; for
                ' example, BEZ at 200 gets roughly ten times the room of TL_ at 20.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                'leere Zeilen anzeigen
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' Zeilenselektoren ausblenden
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                ' Row selectors were just switched off, so this number style, header style, header
                ' image and silver background only show if row selectors are turned on again.
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                '  maximal 1 Zeile selektierbar
                e.Layout.Override.MaxSelectedRows = 1
                ' Anzeige von Eingabestiften verhindern
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never
                ' Rahmen um die selektierte Zeile
                EKANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                ' The overlay border thickness comes from the form-level
                ' ActiveCellBorderThickness, so this handler does not fix its value.
                EKANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness

                ' Farben des Selektieten Kastens definieren
                EKANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
                ' Hot-Track-Zeile
                EKANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                ' The hot-track colours are set outside the ZEBRA_EIN branches and apply in both
                ' styling modes.
                EKANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                ' Zeilenhöhe definieren
                EKANZ.DisplayLayout.Override.DefaultRowHeight = 25
                ' Schriftgröße definieren
                If tsm_09.Checked Then
                    ' The font size comes from the first checked item in the order tsm_09, tsm_10,
                    ' tsm_11, tsm_12. If several are checked, the earlier one wins; with tsm_11
                    ' and tsm_12 both checked, the size is 11. If none is checked, the size falls
                    ' back to 8.
                    EKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                ElseIf tsm_10.Checked Then
                    EKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                ElseIf tsm_11.Checked Then
                    EKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                ElseIf tsm_12.Checked Then
                    EKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                Else
                    EKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                End If
                ' Only this line makes MAR a checkbox column. Its group and level are set here and
                ' again inside the loop. The loop's first statement disables MAR, and the "mar"
                ' branch then re-enables it for editing.
                .Columns("MAR").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("MAR").Group = .Groups("T1")
                .Columns("MAR").Level = 0

                ' Every column is first set to Disabled and put into T1. The Select Case then
                ' re-enables only MAR and BEZ with AllowEdit, so all other shown columns stay
                ' read-only.
                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
                Dim Key As String
                For Each col In .Columns
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    col.Group = .Groups("T1")
                    ' The key is lower-cased so that the lower-case Case labels match columns
                    ' whatever the case of their keys.
                    Key = col.Key.ToLower
                    Select Case Key
                        Case "mar"
                            ' The MAR header shows an image and no text. The tooltip speaks of
                            ' marking all positions, but this handler only sets the tooltip and
                            ' attaches no click logic to the header.
                            col.Header.Caption = ""
                            col.Header.Appearance.Image = My.Resources.opts_16
                            col.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Header.ToolTipText = "Markieren | Demarkieren aller Positionen"
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            col.Width = 20
                            ' AllowEdit overrides the Disabled set at the top of the loop so that
                            ' the checkbox can be toggled. TabStop keeps MAR reachable with the
                            ' Tab key.
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ' This colour block is repeated in every branch and applies only when
                            ' ZEBRA_EIN is off. In zebra mode, the colours from the shared helper
                            ' stay in force.
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            ' Filtering is switched off for MAR, TL_ and NR_. All other visible
                            ' columns allow row filtering.
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = True
                        Case "art"
                            col.Header.Caption = "Art"
                            col.Width = 20
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Header.ToolTipText = "Stammdatenart"
                            col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        Case "ka_"
                            ' The KA_ header shows the row count of dtEKT at the moment the layout
                            ' is built, converted to text; 37 rows give the header "37". The
                            ' caption is only refreshed when InitializeLayout runs again.
                            col.Header.Caption = dtEKT.Rows.Count
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        Case "doz"
                            col.Header.Caption = "OZ"
                            col.Width = 80
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        Case "lvp"
                            col.Header.Caption = "LV Menge"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        Case "mep"
                            col.Header.Caption = "ME"
                            col.Width = 40
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        Case "ktp"
                            col.Header.Caption = "Kurztext"
                            col.Width = 100
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        Case "tl_"
                            col.Header.Caption = "TL"
                            col.Width = 20
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            ' TL_ is one of the three columns where row filtering is switched off.
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                        Case "nr_"
                            col.Header.Caption = "Nr"
                            col.Width = 20
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                        Case "bez"
                            col.Header.Caption = "Bezeichnung"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            ' BEZ is the only column besides MAR that can be edited. MaxLength 55
                            ' stops the cell from taking more than 55 typed characters.
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            ' Typed input in BEZ is capped at 55 characters. A longer value
                            ' already in the data is not shortened by this setting.
                            col.MaxLength = 55
                            col.Level = 0
                        Case "me_"
                            col.Header.Caption = "ME"
                            col.Width = 40
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        Case "std"
                            col.Header.Caption = "Std"
                            ' The STD header text and its tooltip differ: the header reads "Std"
                            ' while the tooltip reads "Kostenträger".
                            col.Header.ToolTipText = "Kostenträger"
                            col.Width = 40
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        Case "kos"
                            col.Header.Caption = "€"
                            col.Header.ToolTipText = "Ansatz €"
                            col.Width = 40
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        Case "fak"
                            col.Header.Caption = "Faktor"
                            col.Header.ToolTipText = "Faktor"
                            col.Width = 40
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        Case "lei"
                            col.Header.Caption = "Leistung"
                            col.Header.ToolTipText = "Leistung"
                            col.Width = 40
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        Case "ep_"
                            col.Header.Caption = "EP €"
                            col.Header.ToolTipText = "Preis €"
                            col.Width = 40
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        Case "gp_"
                            col.Header.Caption = "GP €"
                            ' The tooltip describes GP as EP times LV Menge. This handler sets
                            ' only the header, width and alignment and computes no values for the
                            ' column.
                            col.Header.ToolTipText = "=Summe EP x LV Menge"
                            col.Width = 40
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0
                        ' Any column whose key is not listed above is hidden and excluded from the
                        ' column chooser, so the user cannot bring it back through the chooser.
                        Case Else
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next
                ' spalte hands out consecutive visible positions from 0 to 16 across 17 columns.
                ' With CB_KA checked, KA_ gets position 1 and ART gets 2, right after MAR.
                ' Unchecked, DOZ gets 1 and KTP gets 4, and then ART gets 5 and KA_ gets 6. From
                ' TL_ onward (position 7), both orders are the same.
                Dim spalte As Integer = 0
                ' This lookup uses upper-case keys while the loop above matched lower-cased ones.
                ' Every key listed here must exist in band 0, or the catch ends the handler.
                If CB_KA.Checked Then
                    e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("KA_").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("LVP").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("MEP").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("KTP").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("TL_").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("NR_").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("KOS").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("FAK").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("LEI").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = spalte : spalte = spalte + 1
                Else
                    ' In this order, the KA_ and ART columns move from the front to just after
                    ' KTP. All other columns keep the same relative order as in the checked
                    ' branch.
                    e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("LVP").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("MEP").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("KTP").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("KA_").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("TL_").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("NR_").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("KOS").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("FAK").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("LEI").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = spalte : spalte = spalte + 1
                    e.Layout.Bands(0).Columns("GP_").Header.VisiblePosition = spalte : spalte = spalte + 1
                End If
            End With
        Catch excp As Exception
            ' A stack trace and the exception are passed to GL.Fehlermeldung and the handler
            ' returns. Exit Sub keeps the later steps from running on a grid whose setup failed
            ' partway.
            Dim st As New System.Diagnostics.StackTrace
            Dim F As New GL.Fehlermeldung(st, excp, False, "")
            Exit Sub
        End Try

        ' The active-row colours are set only in zebra mode and for every band of EKANZ, not just
        ' band 0. When ZEBRA_EIN is off, the active row keeps whatever appearance it already has.
        If ZEBRA_EIN Then
            Try
                For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In EKANZ.DisplayLayout.Bands
                    With band.Override
                        ' Formatierung der aktiven Zeile.
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                ' Errors here are handled like the layout errors above: the error is reported and
                ' the handler returns before the stored-layout load and the translation.
                Dim st As New System.Diagnostics.StackTrace
                Dim F As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If
        ' A stored layout is loaded only after all defaults above are in place, so its settings
        ' take precedence wherever it sets them. The translation runs last, once the captions from
        ' this handler and from any loaded layout are final.
        If EKANZ.iBSLayoutVerwalten Then EKANZ.iBSLayoutLaden()
        'Übersetzung des Grids
        GL.iBSTranslate.iBSTranslateGrid(EKANZ)
    End Sub
    '#End Region 'Gridfunktionen
End Class
