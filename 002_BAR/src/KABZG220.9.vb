' Configures the KAANZ grid each time its layout is initialized: it hides every column except
' thirteen known keys, gives those captions, widths, alignment and edit rights, fixes their order
' and adds footer sums. It then colours rows and blanks zero entries. For each main row it
' combines the row total with the sub cost types that L_HOLE_SUK returns. It writes the overall
' total into KA_GES and its difference from PR_GES_N into KA_DIF. ZEBRA_EIN chooses between
' alternating row colours and solid cell borders. The steps run in order in separate Try blocks;
' the first three leave the handler on error, the last only reports it, and a stored layout and
' translation are applied at the end.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL
Partial Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Runs when the grid builds its layout. It reads form-level colours, flags and totals and
    ''' changes only the grid and the KA_GES and KA_DIF controls.
    ''' </summary>
    Private Sub KAANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KAANZ.InitializeLayout
        Dim UKASum, UNTKosten, ANTSum As Decimal
        Dim ST_POS As Integer
        ' With ZEBRA_EIN the four colours go to iBSuGrid_InitFarben. Without it, solid cell and
        ' row borders stand in, so rows stay apart in the print view.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(KAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            'Rahmen für die Darstellung in der Printview (ohne Repaint-Routine)
            KAANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            KAANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            KAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        Try
            With e.Layout.Bands(0)

                ' One level and a single group T1 with a hidden header act only as a container.
                ' The column loop puts every column into T1 at level 0, so all visible columns sit
                ' in one row.
                .LevelCount = 1
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

                e.Layout.EmptyRowSettings.ShowEmptyRows = True                      'Leerzeile anzeigen

                e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText      'Inhalt bei Anklicken einer Zelle gleich markieren

                'RowSelector ausschalten bzw. einrichten
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32                                  'Icon festlegen
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver                                            'Backcolor festlegen
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

                ' This overrides the ResizeAllColumns set a few lines above. When the menu entry
                ' is checked, columns keep their own widths and the grid can scroll sideways;
                ' otherwise they are stretched to fill the width.
                If tsm_GRID_FIX.Checked = True Then
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
                Else
                    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                End If
                KAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                KAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                ' Filtering is switched on for the whole band, but every visible column except HKA
                ' turns it off again below, so HKA is the only column that offers a filter.
                KAANZ.DisplayLayout.Override.AllowRowFiltering = DefaultableBoolean.True            'Filtern erlauben/hier werden die Filtermöglichkeiten gesteuert 

                For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    'Übersetzung + Einstellungen
                    col.CellActivation = Activation.Disabled
                    col.Group = .Groups.Item("T1")
                    ' The key is lower-cased before matching, so a column named KNR or Knr takes
                    ' the same branch.
                    Select Case col.Key.ToLower
                        Case "knr"
                            col.Header.Caption = "KA"
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            ' While ResizeAllColumns is active these widths (15, 60, 20, 10) only
                            ' set each column's share of the grid width; for example, KBZ at 60
                            ' gets three times the room of a 20-wide cost column.
                            col.Width = 15
                            col.CellActivation = Activation.ActivateOnly
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False

                        Case "kbz"
                            col.Header.Caption = "Bezeichnung"
                            col.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 60
                            col.CellActivation = Activation.ActivateOnly
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False

                        Case "std"
                            col.Header.Caption = "Stunden h"
                            col.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Activation.ActivateOnly
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False

                        Case "net"
                            col.Header.Caption = "Netto €"
                            col.Header.ToolTipText = "Nettokosten = Kosten x Korrekturfaktor [KFak]"
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Activation.ActivateOnly
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False

                        Case "gem"
                            col.Header.Caption = "Zuschlag €"
                            col.Header.ToolTipText = "Zuschlag = Netto x Zuschlagsfaktor [ZFak]"
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            ' GEM, BGA, AGA and WUA are the only AllowEdit columns. They also keep
                            ' their default TabStop while every other visible column sets it to
                            ' False, so the Tab key moves only between these four.
                            col.CellActivation = Activation.AllowEdit
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case "bga"
                            col.Header.Caption = "BGK €"
                            col.Header.ToolTipText = "BGK = Netto + Gemeinkosten"
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Activation.AllowEdit
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case "aga"
                            col.Header.Caption = "AGK €"
                            col.Header.ToolTipText = "AGK = Netto + Gemeinkosten + BGK"
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Activation.AllowEdit
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case "wua"
                            col.Header.Caption = "W+G €"
                            col.Header.ToolTipText = "W+G = Netto + Gemeinkosten + BGK + AGK"
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Activation.AllowEdit
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case "sum"
                            col.Header.Caption = "Σ KA €"
                            col.Header.ToolTipText = "Summe = Netto + Gemeinkosten + BGK + AGK + W+G"
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Activation.ActivateOnly
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False

                        Case "upr"
                            col.Header.Caption = "%"
                            col.Header.ToolTipText = "Prozentanteil der Kostenartensumme an der Nettoangebotssumme"
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 10
                            col.CellActivation = Activation.ActivateOnly
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False

                        ' Unlike the other visible columns, HKA leaves AllowRowFiltering at the
                        ' band setting, which keeps its filter available.
                        Case "hka"
                            col.Header.Caption = "HKa"
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 15
                            col.CellActivation = Activation.ActivateOnly
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.Level = 0
                            col.TabStop = False

                        Case "shk"
                            col.Header.Caption = "Σ HKA+UKA €"
                            col.Header.ToolTipText = "Summe Hauptkostenart + Summe Unterkostenarten"
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Activation.ActivateOnly
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False

                        Case "nep"
                            col.Header.Caption = "Σ NEP €"
                            col.Header.ToolTipText = "Summe der NEP Kostenarten"
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Width = 20
                            col.CellActivation = Activation.ActivateOnly
                            col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = False

                        ' Any column not named above is hidden and taken out of the column
                        ' chooser, so the user cannot bring it back.
                        Case Else
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True 'aus der Liste entfernen

                    End Select
                Next

                ' The positions are handed out in order from 0 (KNR) to 12 (NEP). A new visible
                ' column needs its own line here. If any of these keys is missing from the data,
                ' the lookup throws, and the Catch below ends the whole handler before sums,
                ' colours and totals are applied.
                Dim n As Integer = 0

                e.Layout.Bands(0).Columns("KNR").Header.VisiblePosition = n : n += 1
                e.Layout.Bands(0).Columns("KBZ").Header.VisiblePosition = n : n += 1
                e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = n : n += 1
                e.Layout.Bands(0).Columns("NET").Header.VisiblePosition = n : n += 1
                e.Layout.Bands(0).Columns("GEM").Header.VisiblePosition = n : n += 1
                e.Layout.Bands(0).Columns("BGA").Header.VisiblePosition = n : n += 1
                e.Layout.Bands(0).Columns("AGA").Header.VisiblePosition = n : n += 1
                e.Layout.Bands(0).Columns("WUA").Header.VisiblePosition = n : n += 1
                e.Layout.Bands(0).Columns("SUM").Header.VisiblePosition = n : n += 1
                e.Layout.Bands(0).Columns("UPR").Header.VisiblePosition = n : n += 1
                e.Layout.Bands(0).Columns("HKA").Header.VisiblePosition = n : n += 1
                e.Layout.Bands(0).Columns("SHK").Header.VisiblePosition = n : n += 1
                e.Layout.Bands(0).Columns("NEP").Header.VisiblePosition = n : n += 1

                ' Footer sums appear only at the bottom of the grid, without a caption row and
                ' with no space after the footer, in the WIF colours.
                e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
                e.Layout.Override.SummaryFooterCaptionVisible = False
                e.Layout.Override.SummaryValueAppearance.FontData.Bold = DefaultableBoolean.True
                e.Layout.Override.SummaryFooterSpacingAfter = 0

                e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H
                'Hier mit den Spalten, die eine Summe brauchen arbeiten
                Dim LP As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
                Dim NP As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
                Dim ZP As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
                Dim BGKP As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
                Dim AGKP As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
                Dim WUp As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
                Dim GAp As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
                Dim UPRP As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
                Dim NEPP As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing

                ' Summaries are created only when the band has none yet, so running this handler
                ' again does not stack a second set of footer sums.
                If .Summaries.Count = 0 Then
                    LP = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("STD"))
                    ' The format follows the current culture. Under a German culture, 1234567.5
                    ' shows as 1.234.567,50 and an empty sum as 0,00.
                    LP.DisplayFormat = "{0:###,###,##0.00}"
                    LP.Appearance.TextHAlign = HAlign.Right
                    LP.Appearance.TextVAlign = VAlign.Middle
                    ' The Tag only carries a label string for each summary; nothing in this
                    ' handler reads it back.
                    LP.Tag = "Stunden h"
                    LP.Appearance.BackColor = FARBE_WIF_H
                    LP.Appearance.BorderColor = FARBE_WIF_V

                    NP = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("NET"))
                    NP.DisplayFormat = "{0:###,###,##0.00}"
                    NP.Appearance.TextHAlign = HAlign.Right
                    NP.Appearance.TextVAlign = VAlign.Middle
                    NP.Tag = "Kosten €"
                    NP.Appearance.BackColor = FARBE_WIF_H
                    NP.Appearance.BorderColor = FARBE_WIF_V

                    ZP = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("GEM"))
                    ZP.DisplayFormat = "{0:###,###,##0.00}"
                    ZP.Appearance.TextHAlign = HAlign.Right
                    ZP.Appearance.TextVAlign = VAlign.Middle
                    ZP.Tag = "Kosten €"
                    ZP.Appearance.BackColor = FARBE_WIF_H
                    ZP.Appearance.BorderColor = FARBE_WIF_V

                    BGKP = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("BGA"))
                    BGKP.DisplayFormat = "{0:###,###,##0.00}"
                    BGKP.Appearance.TextHAlign = HAlign.Right
                    BGKP.Appearance.TextVAlign = VAlign.Middle
                    BGKP.Tag = "Kosten €"
                    BGKP.Appearance.BackColor = FARBE_WIF_H
                    BGKP.Appearance.BorderColor = FARBE_WIF_V

                    AGKP = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("AGA"))
                    AGKP.DisplayFormat = "{0:###,###,##0.00}"
                    AGKP.Appearance.TextHAlign = HAlign.Right
                    AGKP.Appearance.TextVAlign = VAlign.Middle
                    AGKP.Tag = "Kosten €"
                    AGKP.Appearance.BackColor = FARBE_WIF_H
                    AGKP.Appearance.BorderColor = FARBE_WIF_V

                    WUp = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("WUA"))
                    WUp.DisplayFormat = "{0:###,###,##0.00}"
                    WUp.Appearance.TextHAlign = HAlign.Right
                    WUp.Appearance.TextVAlign = VAlign.Middle
                    WUp.Tag = "Kosten €"
                    WUp.Appearance.BackColor = FARBE_WIF_H
                    WUp.Appearance.BorderColor = FARBE_WIF_V

                    GAp = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("SUM"))
                    GAp.DisplayFormat = "{0:###,###,##0.00}"
                    GAp.Appearance.TextHAlign = HAlign.Right
                    GAp.Appearance.TextVAlign = VAlign.Middle
                    GAp.Tag = "Kosten €"
                    GAp.Appearance.BackColor = FARBE_WIF_H
                    GAp.Appearance.BorderColor = FARBE_WIF_V

                    ' The UPR footer adds up the per-row percentages, so with every cost type
                    ' listed it shows the combined share of the net offer sum.
                    UPRP = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("UPR"))
                    UPRP.DisplayFormat = "{0:###,###,##0.00}"
                    UPRP.Appearance.TextHAlign = HAlign.Right
                    UPRP.Appearance.TextVAlign = VAlign.Middle
                    UPRP.Tag = "%"
                    UPRP.Appearance.BackColor = FARBE_WIF_H
                    UPRP.Appearance.BorderColor = FARBE_WIF_V

                    NEPP = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("NEP"))
                    NEPP.DisplayFormat = "{0:###,###,##0.00}"
                    NEPP.Appearance.TextHAlign = HAlign.Right
                    NEPP.Appearance.TextVAlign = VAlign.Middle
                    NEPP.Tag = "NEP €"
                    NEPP.Appearance.BackColor = FARBE_WIF_H
                    NEPP.Appearance.BorderColor = FARBE_WIF_V

                Else
                    LP = .Summaries(0)
                    NP = .Summaries(0)
                    ZP = .Summaries(0)
                    BGKP = .Summaries(0)
                    AGKP = .Summaries(0)
                    WUp = .Summaries(0)
                    GAp = .Summaries(0)
                    UPRP = .Summaries(0)
                    NEPP = .Summaries(0)
                End If

            End With
        Catch ex As Exception
            ' The error goes to Fehlermeldung along with the current stack trace. Exit Sub then
            ' skips every later step, including row colouring, totals, the stored layout and
            ' translation.
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' In zebra mode the active-row colours are set on the override of every band, not only the
        ' first.
        If ZEBRA_EIN Then
            Try
                Dim Band As UltraGridBand
                For Each Band In KAANZ.DisplayLayout.Bands
                    Dim Ausgabe As UltraGridOverride
                    Ausgabe = Band.Override
                    Ausgabe.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    Ausgabe.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    Ausgabe = Nothing
                Next Band
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If

        'Positionen in anderer Farbe kennzeichnen/ keine Daten eingegeben
        Try
            Dim row As UltraGridRow
            ' Each row is checked on its own. The inner Try swallows a failure on one row, so the
            ' remaining rows still get their colours.
            For Each row In KAANZ.Rows
                ' STD and GEM cells holding the text 0,00 are cleared, so rows without an entry
                ' show blank instead of zero.
                If row.Cells("STD").Value = "0,00" Then
                    row.Cells("STD").Value = ""
                End If
                If row.Cells("GEM").Value = "0,00" Then
                    row.Cells("GEM").Value = ""
                End If
                Try
                    ' Rows without a KNR are marked light coral in all value columns except HKA
                    ' and SHK.
                    If row.Cells("KNR").Value = "" Then
                        row.Cells("KNR").Appearance.BackColor = Color.LightCoral
                        row.Cells("KBZ").Appearance.BackColor = Color.LightCoral
                        row.Cells("STD").Appearance.BackColor = Color.LightCoral
                        row.Cells("NET").Appearance.BackColor = Color.LightCoral
                        row.Cells("GEM").Appearance.BackColor = Color.LightCoral
                        row.Cells("BGA").Appearance.BackColor = Color.LightCoral
                        row.Cells("AGA").Appearance.BackColor = Color.LightCoral
                        row.Cells("WUA").Appearance.BackColor = Color.LightCoral
                        row.Cells("SUM").Appearance.BackColor = Color.LightCoral
                        row.Cells("UPR").Appearance.BackColor = Color.LightCoral
                        row.Cells("NEP").Appearance.BackColor = Color.LightCoral
                    End If
                    ' Rows whose ART is not S get their ART TabStop reset to the default.
                    If row.Cells("ART").Value <> "S" Then
                        row.Cells("ART").TabStop = DefaultableBoolean.Default
                    End If
                    ' When sub cost types exist, rows with an empty HKA are main cost types and
                    ' are tinted light blue, with SHK in bold. This runs after the coral check, so
                    ' a row with both KNR and HKA empty ends light blue everywhere except NEP,
                    ' which stays coral.
                    If row.Cells("HKA").Value = "" And UkaVorhanden Then
                        row.Cells("KNR").Appearance.BackColor = Color.LightBlue
                        row.Cells("KBZ").Appearance.BackColor = Color.LightBlue
                        row.Cells("STD").Appearance.BackColor = Color.LightBlue
                        row.Cells("NET").Appearance.BackColor = Color.LightBlue
                        row.Cells("GEM").Appearance.BackColor = Color.LightBlue
                        row.Cells("BGA").Appearance.BackColor = Color.LightBlue
                        row.Cells("AGA").Appearance.BackColor = Color.LightBlue
                        row.Cells("WUA").Appearance.BackColor = Color.LightBlue
                        row.Cells("SUM").Appearance.BackColor = Color.LightBlue
                        row.Cells("UPR").Appearance.BackColor = Color.LightBlue
                        row.Cells("SHK").Appearance.FontData.Bold = DefaultableBoolean.True
                    End If

                Catch ex As Exception

                End Try

            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' The accumulators are reset here, so UKASum starts from 0 on every run of the handler.
        UKASum = 0
        UNTKosten = 0
        ANTSum = 0
        ST_POS = -1

        ' If anything fails here, the Catch reports the error. KA_GES and KA_DIF may be left unset,
        ' and the handler still continues with the active cell colour and the layout.
        Try
            For i As Integer = 0 To KAANZ.Rows.Count - 1
                ' UKASum adds the SUM of every row, main and sub cost types alike. For example,
                ' rows of 1.000,00 and 250,00 give 1.250,00.
                UKASum += iBSDec(KAANZ.Rows(i).Cells("SUM").Value)
                ' SHK is blanked first on every row, so only main rows can show a value and
                ' nothing stale survives a re-initialisation.
                KAANZ.Rows(i).Cells("SHK").Value = ""
                If KAANZ.Rows(i).Cells("HKA").Value = "" Then
                    Dim Wert As String
                    Wert = iBSStr(KAANZ.Rows(i).Cells("KNR").Value).Trim
                    ' The trimmed KNR and UNTKosten are passed to L_HOLE_SUK, and the test below
                    ' reads UNTKosten as the call leaves it.
                    L_HOLE_SUK(Wert, UNTKosten)
                    If UNTKosten = 0 Then
                        KAANZ.Rows(i).Cells("SHK").Value = ""
                    Else
                        ' For a main row, SHK is its own SUM plus UNTKosten. For example, SUM
                        ' 1.000,00 with UNTKosten 250 shows 1.250,00; when UNTKosten is 0 the cell
                        ' stays blank.
                        KAANZ.Rows(i).Cells("SHK").Value = (iBSDec(KAANZ.Rows(i).Cells("SUM").Value) + UNTKosten).ToString("###,###,##0.00")
                    End If
                End If
            Next

            KA_GES.Appearance.ForeColor = FARBE_WIF_V
            KA_GES.Appearance.BackColor = FARBE_WIF_H
            ' KA_GES shows the total over all rows in the same number format as the footer.
            KA_GES.Value = UKASum.ToString("###,###,##0.00")

            KA_DIF.Appearance.ForeColor = FARBE_ANZ_V
            KA_DIF.Appearance.BackColor = FARBE_ANZ_H
            ' KA_DIF is PR_GES_N minus the row total. For example, 10.000,00 against 9.250,00
            ' shows 750,00; the value turns negative once the cost types exceed PR_GES_N.
            KA_DIF.Value = iBSDec(PR_GES_N - UKASum).ToString("###,###,##0.00")


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try

        ' The active cell colour is set after the totals block and is reached even when that block
        ' failed, but not after an Exit Sub above.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure

        ' The stored layout is loaded only when layout management is on for the grid. It runs
        ' after all defaults above, so whatever it applies sits on top of them.
        If KAANZ.iBSLayoutVerwalten Then KAANZ.iBSLayoutLaden()
        ' Translation runs last, after every caption and tooltip has been assigned, so it works on
        ' the final header texts.
        iBSTranslate.iBSTranslateGrid(KAANZ)

    End Sub

End Class
