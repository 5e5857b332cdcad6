' Configures how the ADANZ grid shows its rows whenever the grid raises InitializeLayout. It
' clears the status text and repaints the form, then applies either zebra colouring or solid cell
' borders. It puts every column of band 0 into one hidden group, gives each known column its
' caption, width, edit rights and filter setting, and hides every other column. It then orders the
' visible columns according to CB_BLA and CB_POS. If the main setup fails, the error goes to
' Fehlermeldung and the handler stops before the active-row colours, iBSLayoutLaden and
' iBSTranslateGrid run.
Imports combit.ListLabel27
Imports GL
Imports iBSGLModule
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Diagnostics
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABAD310
    Inherits iBSForm


    ''' <summary>
    ''' Reads shared form state at the moment the layout is initialised: ZEBRA_EIN, the font-size
    ''' menu items tsm_09 to tsm_12, CB_BLA, CB_POS and the row count of dtADR. Later changes to
    ''' these values do not reach the grid until this handler runs again.
    ''' </summary>
    Private Sub ADANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ADANZ.InitializeLayout

        ' Clearing the status text and calling Refresh first lets the form repaint before the rest
        ' of the handler runs.
        iBS_SetStatusText("")
        Me.Refresh()

        ' ZEBRA_EIN decides the colour scheme for the whole handler. When it is true,
        ' iBSuGrid_InitFarben gets the POANZ colour pairs and the column cases below leave cell
        ' colours alone. When it is false, cells get solid borders here, and every visible column
        ' except NAD gets TLANZ_FARBE_V and TLANZ_FARBE_H.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(ADANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)

        Else
            ADANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            ADANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            ADANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If


        Dim band As UltraGridBand

        Try


            ' Only band 0 is configured. LevelCount 1 with a single group "T1" puts every column
            ' on one row of one group, and hiding the group header keeps the grouping out of
            ' sight. Clearing Groups before Add means a repeated initialisation starts from an
            ' empty group collection.
            band = e.Layout.Bands(0)
            band.LevelCount = 1
            band.Groups.Clear()

            band.GroupHeadersVisible = False
            band.Groups.Add("T1")


            ' With the group-by box hidden and ResizeAllColumns set, the widths given per column
            ' below act as relative sizes that the grid scales to fill its client width.
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True   ' Leerzeilen anzeigen


            ' Row selectors are switched off here, so the number style, header image and silver
            ' back colour set on the next lines show only if row selectors are enabled again
            ' later.
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex ' Rownumbers auf Zeilen
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32           ' Symbol
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver       'BKDB1 ab ver 2.3 (vorher transparent)
            e.Layout.Override.MaxSelectedRows = 1  ' Es kann nur eine Zeile selektiert werden
            e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable

            ' The selection overlay uses ActiveCellBorderThickness for its border, so the selected
            ' row's frame follows that shared value.
            ADANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            ADANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            ADANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            ADANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            ADANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' Row height stays at 25 whatever the font. The size comes from the first checked item
            ' in the order tsm_09, tsm_10, tsm_11, tsm_12. For example, if tsm_10 and tsm_12 are
            ' both checked, the size is 10. If none is checked, it falls back to 8 points.
            ADANZ.DisplayLayout.Override.DefaultRowHeight = 25
            If tsm_09.Checked Then
                ADANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked Then
                ADANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked Then
                ADANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked Then
                ADANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                ADANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            ' MAR is made a checkbox and placed in T1 before the loop. The loop assigns the group
            ' and level again and also resets its activation, which the "mar" case then sets back
            ' to AllowEdit.
            band.Columns("MAR").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox  'CheckBox färbt die ganze Zelle, DropDownCheckList ist am schönsten, aber belegt zuviel Fläche.
            band.Columns("MAR").Group = band.Groups("T1")
            band.Columns("MAR").Level = 0


            Dim col As UltraGridColumn

            ' Each column is first disabled and put in T1, and the Select Case then sets its look.
            ' Only MAR, TEX, ERF, ADV, ADN and NAD are switched back to editable. Keys are
            ' compared in lower case, so "MAR" matches "mar". A column added to the data source
            ' needs its own Case here, or it falls into Case Else and is hidden. To be shown, it
            ' also needs a VisiblePosition line in each of the three orderings below.
            For Each col In band.Columns

                col.CellActivation = Activation.Disabled
                col.Group = band.Groups("T1")


                Select Case col.Key.ToLower
                    Case "mar"
                        col.Header.Caption = ""
                        col.Header.Appearance.Image = My.Resources.opts_16
                        col.Header.Appearance.ImageHAlign = HAlign.Center
                        ' HeaderFarbe is used as the header back colour for every visible column,
                        ' so changing it recolours all headers together.
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.ToolTipText = "Markieren | Demarkieren aller Ansätze (zum Löschen oder zur Kostenträgerübernahme)"

                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        col.Width = 20
                        col.CellActivation = Activation.AllowEdit   ' Booleanbox klickbar machen (sonst nach Klick grausam)
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If

                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                        col.TabStop = True

                    Case "adr"

                        ' The ADR header shows a count instead of a label. If dtADR holds 37 rows,
                        ' the caption is "37". The count is taken only at initialisation, so rows
                        ' added or removed afterwards leave the caption unchanged until the layout
                        ' is built again.
                        col.Header.Caption = CStr(dtADR.Rows.Count)
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = HAlign.Center

                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.ToolTipText = "Anzahl aller Adressen (Ansätze) in diesem Projekt."
                        col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False

                        col.Level = 0

                    Case "bnr"

                        col.Header.Caption = "Blatt"
                        col.Width = 60
                        col.Header.Appearance.TextHAlign = HAlign.Left

                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.ToolTipText = "(Interne) Aufmaßblattnummer."
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        ' BNR, DOZ, KZ_, FNR, ERG, KTR and MKZ allow row filtering. MAR, ADR, TEX,
                        ' ERF, ADV, ADN and NAD have it switched off.
                        col.AllowRowFiltering = DefaultableBoolean.True

                        col.Level = 0

                    Case "doz"

                        col.Header.Caption = "OZ"
                        col.Width = 80
                        col.Header.Appearance.TextHAlign = HAlign.Left

                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.ToolTipText = "Ordnungszahl."
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.True

                        col.Level = 0

                    Case "kz_"

                        col.Header.Caption = "Kz"
                        col.Width = 20
                        col.Header.Appearance.TextHAlign = HAlign.Left

                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.ToolTipText = "Kennzeichen: *=Kommentar, H=Hilfsrechnung, Z=Zwischensumme...)."
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.True

                        col.Level = 0

                    Case "fnr"

                        col.Header.Caption = "Fnr"
                        col.Header.ToolTipText = "Formelnummer"
                        col.Width = 30
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.ToolTipText = "Formelnummer."
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.True

                        col.Level = 0

                    Case "tex"

                        ' TEX is the wide text column. At width 200 against 20 to 80 for the
                        ' others, it takes the largest share once AutoFitStyle scales all columns.
                        col.Header.Caption = "Ansatz/Kommentar"
                        col.Width = 200
                        col.Header.Appearance.TextHAlign = HAlign.Left

                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.ToolTipText = "Rechenansatz oder Kommentar."
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If

                        col.AllowRowFiltering = DefaultableBoolean.False
                        ' TEX is re-enabled after the loop disabled it, and typed input is capped
                        ' at 55 characters.
                        col.CellActivation = Activation.AllowEdit
                        col.MaxLength = 55
                        col.Level = 0

                    Case "erg"

                        col.Header.Caption = "Ergebnis"
                        col.Width = 80
                        col.Header.Appearance.TextHAlign = HAlign.Center

                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.ToolTipText = "Ergebnis."
                        col.CellAppearance.TextHAlign = HAlign.Right
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.True

                        col.Level = 0
                        ' This custom numeric format always shows three decimals and groups
                        ' thousands with the current culture's separators. For example, 1234.5
                        ' shows as "1,234.500" under an English culture and "1.234,500" under a
                        ' German one. Values under one show a leading zero, such as "0.250".
                        col.Format = "###,###,##0.000"   'schlägt beim Einlesen durch

                    Case "ktr"

                        col.Header.Caption = "Ktr"
                        col.Header.ToolTipText = "Kostenträger"
                        col.Width = 50

                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.ToolTipText = "Kostenträger."
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.True

                        col.Level = 0

                    Case "erf"

                        col.Header.Caption = "Erfasser"
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = HAlign.Center

                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.Appearance.FontData.Bold = DefaultableBoolean.False
                        col.Header.ToolTipText = "Benutzername des Erfassers."
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        ' ERF, ADV, ADN and NAD share the same editing rules: editable, at most 6
                        ' characters, typed letters turned to upper case, and no row filter.
                        col.CellActivation = Activation.AllowEdit   'Prüfung unmöglich war Activation.AllowEdit
                        col.MaxLength = 6
                        col.CharacterCasing = CharacterCasing.Upper
                        col.AllowRowFiltering = DefaultableBoolean.False

                        col.Level = 0


                    Case "mkz"

                        col.Header.Caption = "MKz"
                        col.Header.ToolTipText = "Mengenkennzeichen"
                        col.Width = 20
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe

                        col.Header.ToolTipText = "Mengenkennzeichen."
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If

                        col.AllowRowFiltering = DefaultableBoolean.True
                        col.Level = 0


                    Case "adv"

                        col.Header.Caption = "AdrVor"
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.Appearance.FontData.Bold = DefaultableBoolean.False
                        col.Header.ToolTipText = "Vorige Adresse."
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.CellActivation = Activation.AllowEdit   'Prüfung unmöglich war Activation.AllowEdit
                        col.MaxLength = 6
                        col.CharacterCasing = CharacterCasing.Upper
                        col.AllowRowFiltering = DefaultableBoolean.False

                        col.Level = 0

                    Case "adn"

                        col.Header.Caption = "AdrNae"
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Header.Appearance.FontData.Bold = DefaultableBoolean.False
                        col.Header.ToolTipText = "Nächste Adresse."
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.CellActivation = Activation.AllowEdit   'Prüfung unmöglich war Activation.AllowEdit
                        col.MaxLength = 6
                        col.CharacterCasing = CharacterCasing.Upper
                        col.AllowRowFiltering = DefaultableBoolean.False

                        col.Level = 0

                    Case "nad"

                        col.Header.Caption = "Neu"
                        col.Width = 50
                        col.Header.ToolTipText = "Neue Adresse für diesen Ansatz." 'ab 1.9.2017

                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe

                        col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        col.CellAppearance.TextHAlign = HAlign.Left

                        ' NAD keeps a fixed light grey back colour in both zebra and non-zebra
                        ' mode, which sets it apart from the other columns.
                        col.CellAppearance.BackColor = Color.LightGray

                        col.CellActivation = Activation.AllowEdit  'Prüfung unmöglich war Activation.AllowEdit
                        col.MaxLength = 6
                        col.CharacterCasing = CharacterCasing.Upper
                        col.AllowRowFiltering = DefaultableBoolean.False

                        col.Level = 0


                    Case Else
                        '  spalten auf hide und nicht frei selektierbar
                        col.Hidden = True
                        ' Excluding hidden columns from the column chooser keeps the user from
                        ' showing them again through the grid's own chooser.
                        col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                End Select


            Next

            'Sichtbarkeit und Position im Grid festlegen
            Dim v As Integer = 0

            ' The counter v gives the 14 visible columns the positions 0 to 13 in the order
            ' listed. If CB_BLA and CB_POS are both checked, CB_BLA wins. The three orderings
            ' differ only in their first four columns: CB_BLA gives MAR, BNR, DOZ, ADR; CB_POS
            ' gives MAR, DOZ, BNR, ADR; neither gives MAR, ADR, BNR, DOZ. From KZ_ to NAD the
            ' order is the same in all three.
            If CB_BLA.Checked Then

                e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("ADR").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("KZ_").Header.VisiblePosition = v : v = v + 1

                e.Layout.Bands(0).Columns("FNR").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("ERG").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("KTR").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("MKZ").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("ERF").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("ADV").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("ADN").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("NAD").Header.VisiblePosition = v : v = v + 1

            ElseIf CB_POS.Checked Then

                e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("ADR").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("KZ_").Header.VisiblePosition = v : v = v + 1

                e.Layout.Bands(0).Columns("FNR").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("ERG").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("KTR").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("MKZ").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("ERF").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("ADV").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("ADN").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("NAD").Header.VisiblePosition = v : v = v + 1


            Else
                'Position der sichtbaren Spalten festlegen
                e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("ADR").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("KZ_").Header.VisiblePosition = v : v = v + 1

                e.Layout.Bands(0).Columns("FNR").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("ERG").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("KTR").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("MKZ").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("ERF").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("ADV").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("ADN").Header.VisiblePosition = v : v = v + 1
                e.Layout.Bands(0).Columns("NAD").Header.VisiblePosition = v : v = v + 1

            End If

        Catch ex As System.Exception
            ' Any exception in the setup above is passed to a new Fehlermeldung together with a
            ' fresh StackTrace, False and an empty method name. Exit Sub then skips the active-row
            ' colours, iBSLayoutLaden and iBSTranslateGrid. The grid keeps whatever settings were
            ' applied before the failure.
            Dim st As New StackTrace
            Dim meth As String
            meth = ""
            Dim fm As New Fehlermeldung(st, ex, False, meth)
            Exit Sub
        End Try
        ' Zebrastreifen oder ganzzeilige Anzeige
        If ZEBRA_EIN Then
            ' In zebra mode only, the active-row colours AKT_ZEILE_V and AKT_ZEILE_H are set on
            ' every band of the layout, not just band 0. This runs after the main setup so it
            ' builds on that configuration.
            Try
                ' Die aktuelle Zeile
                Dim band22 As UltraGridBand
                For Each band22 In ADANZ.DisplayLayout.Bands
                    With band22.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                ' A failure here is handled like the one above and likewise skips iBSLayoutLaden
                ' and iBSTranslateGrid.
                Dim st As New StackTrace
                Dim meth As String
                meth = ""
                Dim fm As New Fehlermeldung(st, ex, False, meth)
                Exit Sub
            End Try
        End If
        ' iBSLayoutLaden is called only when ADANZ.iBSLayoutVerwalten is true. It runs after all
        ' settings above, so anything it changes replaces what this handler set.
        If ADANZ.iBSLayoutVerwalten Then ADANZ.iBSLayoutLaden()
        ' iBSTranslateGrid runs last, after every caption and tooltip has been assigned. It is
        ' reached only when neither Try block has exited early.
        iBSTranslateGrid(ADANZ)

    End Sub


End Class
