' Sets up the two-level grid ugAnzeige when Infragistics raises its InitializeLayout event. The
' top band lists addresses, and the child band holds the entries that the button tooltips call
' contact persons (Ansprechpartner). The handler first sets grid-wide behaviour: filtering, header
' sorting, pinnable headers and rows that cannot be added or deleted. It then adds an unbound
' button column XADAP to each band and walks every column, giving each one a caption, width,
' alignment and tooltip, or hiding it, before assigning a fixed visible order. The program
' settings m_PrgEinst.SortAdressen, the form flag EinMehrfachRueckgabe and GLDLLVar.SDSAdresse
' decide the initial sort column, the row-selection mode and whether the SDS column is shown. Any
' saved layout is loaded only after all these defaults are set, and the header translation runs
' last.
Imports iBSWindowsControls2.JR_ClassLibrary
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports CLASSLibVariable.Konstanten
Imports CLASSLibVariable.Textinhalte

Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "--[ateAnschriften - InitializeLayout"

    ''' <summary>
    ''' The grid raises this when its layout is initialized for a bound data source, so every
    ''' setting below is only a starting default. The body expects the data source to supply a child
    ''' band, because Bands(1) is used directly. It also expects every column key named in the two
    ''' positioning blocks to exist in its band, because each one is looked up by key.
    ''' </summary>
    Private Sub ugAnzeige_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout

        ' ------------------------------------------------
        ' die Anschriften/Initialisierung laden
        ' ------------------------------------------------
        Dim enumCollection As ColumnEnumerator
        ' objColumn holds the column currently being configured by the enumerator loops; it is
        ' reused for both bands.
        Dim objColumn As UltraGridColumn
        ' intZaehler is the running visible position. It restarts at 0 for each band and goes up
        ' by one per positioned column.
        Dim intZaehler As Int32
        ' This value list translates the stored LOCK_ID values into display text. It is built once
        ' and assigned to that column only.
        Dim clValueListJaNein As ValueList

        With e.Layout
            ' XADAP is added as an unbound column before the column loop below, so the loop sees
            ' it and turns it into the button column. If it were added after the loop, it would
            ' keep default styling.
            .Bands(0).Columns.Add("XADAP")

            ' Empty rows fill the space below the data. ScrollToFill stops scrolling once the last
            ' row reaches the bottom, so the grid area stays filled.
            .EmptyRowSettings.ShowEmptyRows = True
            ' Scrolling range: scrolling stops when the last row sits at the bottom of the grid
            ' area, so the scrolling never leaves a half-empty view.
            .ScrollBounds = ScrollBounds.ScrollToFill
            ' Fixed headers must be enabled for the Fixed flags on XADAP and IDENT further down to
            ' take effect. Together with the button indicator, this also lets the user pin or
            ' unpin other columns.
            .UseFixedHeaders = True
            ' With auto-fit off, the widths set per column below are kept as given, and the grid
            ' scrolls horizontally when the columns are wider than the view.
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

            ' AllRowsInBand applies one filter to all rows of a band at once rather than
            ' separately per parent row. This matters for band 1, where each address has its own
            ' child rows.
            .Override.AllowRowFiltering = DefaultableBoolean.True
            .Override.RowFilterMode = RowFilterMode.AllRowsInBand
            ' Clicking a header sorts by that single column. A click replaces the initial sort
            ' column chosen below.
            .Override.HeaderClickAction = HeaderClickAction.SortSingle
            ' The header button lets the user pin a column, in addition to the two columns pinned
            ' in code.
            .Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

            ' Silver borders on both cells and rows give the grid a uniform light grid line.
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver
            ' Adding and deleting rows are switched off, and the loops below set every column to
            ' NoEdit. The grid therefore only displays and selects data, even though clicks use
            ' EditAndSelectText.
            .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            .Override.AllowDelete = DefaultableBoolean.False
            .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

            ' A click activates the cell and selects its text, which lets the user copy values
            ' from cells that cannot be edited.
            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
            .Override.RowSelectors = DefaultableBoolean.True
            ' The row selector header becomes a column chooser button showing the filter image.
            ' Columns marked ExcludeFromColumnChooser below never appear in that chooser, so the
            ' user cannot bring them back.
            .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            .Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
            ' Only one cell and one row can be selected at a time, and whole columns cannot be
            ' selected at all. Band 0 may widen row selection further down.
            .Override.SelectTypeCell = SelectType.Single
            .Override.SelectTypeCol = SelectType.None
            .Override.SelectTypeRow = SelectType.Single
            ' Standard header style keeps the plain header look on which the per-column header
            ' alignments below are drawn.
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

            ' die Filterzeile festlegen
            Call UltraGridModule.iBSuGrid_InitializeFilterRow(ugAnzeige)

            ' The setting value is used directly as the column key. For example, "MC" sorts by
            ' Matchcode and "NAME1" by the first name line, while any other value falls back to
            ' IDENT.
            Select Case m_PrgEinst.SortAdressen
                ' Only these two values are trusted as column keys. The second argument False
                ' means ascending, so "NAME1" orders the rows alphabetically by name from A
                ' upward.
                Case "NAME1", "MC"
                    ' die Sort-Reihenfolge festlegen
                    .Bands(0).SortedColumns.Add(m_PrgEinst.SortAdressen, False)
                ' Fallback for any other setting value: sort ascending by the address number, so
                ' that an unknown key is never passed to SortedColumns.
                Case Else
                    ' die Sort-Reihenfolge festlegen
                    .Bands(0).SortedColumns.Add("IDENT", False)
            End Select

            ' When the form is expected to return several addresses, band 0 switches to Extended
            ' selection, which allows Ctrl and Shift ranges. This band-level override wins over
            ' the grid-wide Single set above, and band 1 keeps Single selection.
            If Me.EinMehrfachRueckgabe Then
                ' eine Mehrfach-Rückgabe der Daten
                .Bands(0).Override.SelectTypeRow = SelectType.Extended
            End If

            ' den Spaltennamen für den Scolltip festlegen (das Namensfeld)
            .Bands(0).ScrollTipField = "NAME1"

            ' jetzt die Valuelist festlegen
            clValueListJaNein = New ValueList
            ' Only the stored values 0 and 836883 get display text ("nein" and "ja"). The list is
            ' attached to LOCK_ID alone.
            clValueListJaNein.ValueListItems.Add(0, "nein")
            ' 836883 is stored as is and is only mapped to the text "ja"; no other value in the
            ' list is translated.
            clValueListJaNein.ValueListItems.Add(836883, "ja")

            ' This walks every column of band 0, including the XADAP column added above. Each
            ' column is first made NoEdit and then configured by its lower-cased key, so the match
            ' does not depend on the letter case of the data source's column names.
            enumCollection = .Bands(0).Columns.GetEnumerator
            Do While enumCollection.MoveNext
                ' Each pass works on exactly one column. The enumerator holds no index, so the
                ' order of the columns during this walk has no effect on their final positions.
                objColumn = enumCollection.Current

                ' allgemeine Einstellungebn
                objColumn.CellActivation = Activation.NoEdit

                ' umwandeln vom Schlüssel
                Select Case objColumn.Key.ToLower
                    ' The button column has an empty caption and shows the user image on every
                    ' row, because the button display style is Always. Width, MinWidth and
                    ' MaxWidth are all 25, so it cannot be resized, and it is kept out of
                    ' filtering and the column chooser.
                    Case "xadap"
                        ' den Anfasser einbauen
                        objColumn.Header.Caption = ""
                        ' Button style turns every cell of this unbound column into a clickable
                        ' button instead of a text cell.
                        objColumn.Style = ColumnStyle.Button
                        objColumn.ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always
                        objColumn.CellButtonAppearance.Image = My.Resources.user_16
                        objColumn.Width = 25
                        ' Setting the minimum and maximum equal to the width pins the column to
                        ' exactly 25 pixels, whatever resizing the user tries.
                        objColumn.MinWidth = objColumn.Width
                        objColumn.MaxWidth = objColumn.Width
                        objColumn.AllowRowFiltering = DefaultableBoolean.False
                        objColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                        objColumn.CellAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        objColumn.Header.ToolTipText = "Neuer Ansprechpartner"
                    ' IDENT is left-aligned even though it is numeric. Format "0" shows it without
                    ' decimals or grouping, so 1234.0 displays as 1234.
                    Case "ident"
                        objColumn.Header.Caption = "Adr.Nr."
                        objColumn.Width = 60
                        objColumn.Format = "0"
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Adress-Nr."
                    ' STATUS is a narrow centred column of 40 pixels.
                    Case "status"
                        objColumn.Header.Caption = "St."
                        objColumn.Width = 40
                        objColumn.CellAppearance.TextHAlign = HAlign.Center
                        objColumn.Header.Appearance.TextHAlign = HAlign.Center
                        objColumn.Header.ToolTipText = "Status"
                    ' LOCK_ID is shown only when GLDLLVar.SDSAdresse is "JA". Otherwise it is
                    ' hidden and kept out of the column chooser, so the user cannot switch it on.
                    ' Its caption, width and value list are still set in both cases.
                    Case "lock_id"
                        If iBSVariable.GLDLLVar.SDSAdresse <> "JA" Then
                            objColumn.Hidden = True
                            objColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                        End If
                        objColumn.Header.Caption = "SDS"
                        objColumn.Width = 40
                        ' The value list attached here makes the cell show "nein" or "ja" for the
                        ' two mapped stored values.
                        objColumn.ValueList = clValueListJaNein
                        objColumn.CellAppearance.TextHAlign = HAlign.Center
                        objColumn.Header.Appearance.TextHAlign = HAlign.Center
                        objColumn.Header.ToolTipText = "mit SDS verbunden"
                    Case "anrede"
                        objColumn.Header.Caption = "Anrede"
                        objColumn.Width = 80
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Anrede"
                    ' The three name lines and the first name share the same 150-pixel,
                    ' left-aligned layout, and NAME1 also feeds the scroll tip set above.
                    Case "name1"
                        objColumn.Header.Caption = "Name 1"
                        objColumn.Width = 150
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Name 1"
                    Case "name2"
                        objColumn.Header.Caption = "Name 2"
                        objColumn.Width = 150
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Name 2"
                    Case "name3"
                        objColumn.Header.Caption = "Name 3"
                        objColumn.Width = 150
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Name 3"
                    Case "vname"
                        objColumn.Header.Caption = "Vorname"
                        objColumn.Width = 150
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Vorname"
                    Case "str"
                        objColumn.Header.Caption = "Straße"
                        objColumn.Width = 150
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Straße"
                    ' LKZ is kept narrow at 40 pixels, next to the postcode and town columns that
                    ' follow it.
                    Case "lkz"
                        objColumn.Header.Caption = "Land"
                        objColumn.Width = 40
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Land"
                    Case "plz_str"
                        objColumn.Header.Caption = "PLZ"
                        objColumn.Width = 60
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Postleitzahl"
                    Case "ort"
                        objColumn.Header.Caption = "Ort"
                        objColumn.Width = 150
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Ort"

                    ' The three Postfach columns repeat the postcode and town layout of the street
                    ' address under their own captions.
                    Case "pf"
                        objColumn.Header.Caption = "Postfach"
                        objColumn.Width = 80
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Postfach"
                    Case "plz_pf"
                        objColumn.Header.Caption = "PLZ (Postfach)"
                        objColumn.Width = 60
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Postleitzahl Postfach"
                    Case "ort_pf"
                        objColumn.Header.Caption = "Ort (Postfach)"
                        objColumn.Width = 150
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Ort Postfach"
                    ' The phone columns TEL, FAX, TEL_PRIV, TEL2, HANDY1 and HANDY2 are all 80
                    ' pixels wide and left-aligned.
                    Case "tel"
                        objColumn.Header.Caption = "Telefon"
                        objColumn.Width = 80
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Telefon"
                    Case "fax"
                        objColumn.Header.Caption = "Fax"
                        objColumn.Width = 80
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Fax"
                    Case "tel_priv"
                        objColumn.Header.Caption = "Telefon privat"
                        objColumn.Width = 80
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Telefon privat"
                    Case "tel2"
                        objColumn.Header.Caption = "Telefon 2"
                        objColumn.Width = 80
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Telefon 2"
                    Case "handy1"
                        objColumn.Header.Caption = "Handy 1"
                        objColumn.Width = 80
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Handy 1"
                    Case "handy2"
                        objColumn.Header.Caption = "Handy 2"
                        objColumn.Width = 80
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Handy 2"

                    ' E_MAIL1, E_MAIL2 and INTERN_EMAIL are plain text in this band, unlike EMAIL1
                    ' and EMAIL2 in band 1, which use the EmailLink style.
                    Case "e_mail1"
                        objColumn.Header.Caption = "Email"
                        objColumn.Width = 120
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Email"
                    Case "e_mail2"
                        objColumn.Header.Caption = "Email 1"
                        objColumn.Width = 120
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Email 2"
                    Case "intern_email"
                        objColumn.Header.Caption = "Int. Email"
                        objColumn.Width = 120
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Interne Email"
                    Case "internet"
                        objColumn.Header.Caption = "Internet"
                        objColumn.Width = 120
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Internet"

                    ' UST_ID gets a wider column of 140 pixels.
                    Case "ust_id"
                        objColumn.Header.Caption = "Ust.Ident"
                        objColumn.Width = 140
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Umsatzsteuerident-Nr."

                    ' MC and NAME_KURZ are the widest columns, at 200 pixels. MC is also one of
                    ' the two keys allowed as the initial sort column.
                    Case "mc"
                        objColumn.Header.Caption = "Matchcode"
                        objColumn.Width = 200
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Matchcode"
                    Case "name_kurz"
                        objColumn.Header.Caption = "Kurzbezeichnung"
                        objColumn.Width = 200
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Kurzbezeichnung"

                    ' The FS columns show the newest Freistellung record. Dates are formatted as
                    ' two-digit day, two-digit month and four-digit year, separated by dots.
                    Case "fs_gueltig_von"
                        objColumn.Header.Caption = "FS-von"
                        objColumn.Width = 80
                        objColumn.Format = "dd.MM.yyyy"
                        objColumn.CellAppearance.TextHAlign = HAlign.Center
                        objColumn.Header.Appearance.TextHAlign = HAlign.Center
                        objColumn.Header.ToolTipText = "neueste Freistellung ist gültig von"
                    Case "fs_gueltig_bis"
                        objColumn.Header.Caption = "FS-bis"
                        objColumn.Width = 80
                        objColumn.Format = "dd.MM.yyyy"
                        objColumn.CellAppearance.TextHAlign = HAlign.Center
                        objColumn.Header.Appearance.TextHAlign = HAlign.Center
                        objColumn.Header.ToolTipText = "neueste Freistellung ist gültig bis"
                    ' Format "0000" pads the number to four digits, so 123 displays as 0123, while
                    ' a number with more digits is shown in full.
                    Case "fs_fin_nr"
                        objColumn.Header.Caption = "FS-Fa-Nr."
                        objColumn.Width = 50
                        objColumn.Format = "0000"
                        objColumn.CellAppearance.TextHAlign = HAlign.Center
                        objColumn.Header.Appearance.TextHAlign = HAlign.Center
                        objColumn.Header.ToolTipText = "neueste Freistellung: Finanzamt-Nr."
                    ' The tax number and security number are shown as given, left-aligned and 80
                    ' pixels wide.
                    Case "fs_steuer_nr"
                        objColumn.Header.Caption = "FS-Steuer-Nr."
                        objColumn.Width = 80
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "neueste Freistellung: Steuer-Nr."
                    Case "fs_sicherheits_nr"
                        objColumn.Header.Caption = "FS-Sicherheits-Nr."
                        objColumn.Width = 80
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "neueste Freistellung: Sicherheits-Nr."

                    ' Any column from the data source without a case above, NAME4 among them, is
                    ' hidden and kept out of the column chooser. A new database column therefore
                    ' stays invisible until it gets its own case here.
                    Case Else
                        objColumn.Hidden = True
                        objColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Loop

            ' die Columns positionieren
            intZaehler = 0
            ' Positions are handed out in sequence from 0. XADAP gets 0, IDENT 1, STATUS 2 and so
            ' on, and each key looked up here must exist in band 0.
            .Bands(0).Columns("XADAP").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("IDENT").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("STATUS").Header.VisiblePosition = intZaehler
            intZaehler += 1
            ' LOCK_ID keeps position 3 even when it is hidden, so ANREDE always lands at 4.
            .Bands(0).Columns("LOCK_ID").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("ANREDE").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("NAME1").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("NAME2").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("NAME3").Header.VisiblePosition = intZaehler
            intZaehler += 1
            ' NAME4 has no case in the loop and is therefore hidden, but it still takes position
            ' 8, which puts VNAME at 9.
            .Bands(0).Columns("NAME4").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("VNAME").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("STR").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("LKZ").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("PLZ_STR").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("ORT").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("PF").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("PLZ_PF").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("ORT_PF").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("TEL").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("FAX").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("TEL_PRIV").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("TEL2").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("HANDY1").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("HANDY2").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("E_MAIL1").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("E_MAIL2").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("INTERN_EMAIL").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("INTERNET").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("UST_ID").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("MC").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("NAME_KURZ").Header.VisiblePosition = intZaehler
            intZaehler += 1
            ' The FS block takes the last five positions, 30 to 34.
            .Bands(0).Columns("FS_GUELTIG_VON").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("FS_GUELTIG_BIS").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("FS_FIN_NR").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(0).Columns("FS_STEUER_NR").Header.VisiblePosition = intZaehler
            intZaehler += 1
            ' FS_SICHERHEITS_NR ends the sequence at position 34. The counter is left at 35, and
            ' the next block resets it.
            .Bands(0).Columns("FS_SICHERHEITS_NR").Header.VisiblePosition = intZaehler
            intZaehler += 1

            ' und jetzt die erste fixen
            .Bands(0).Columns("XADAP").Header.Fixed = True
            ' XADAP and IDENT are pinned so that the button and the address number stay visible
            ' when the user scrolls horizontally. This depends on UseFixedHeaders having been set
            ' above.
            .Bands(0).Columns("IDENT").Header.Fixed = True

            ' Band 1 gets its own unbound XADAP button column, added before its column loop for
            ' the same reason as in band 0.
            .Bands(1).Columns.Add("XADAP")
            ' Column widths in the child band are sized together with the matching columns of the
            ' other band instead of independently.
            .Bands(1).Override.AllowColSizing = AllowColSizing.Synchronized

            ' Child rows start sorted ascending by LFDNR. While the user drags the scrollbar over
            ' them, the tip shows each row's NAME value.
            .Bands(1).SortedColumns.Add("LFDNR", False)
            .Bands(1).ScrollTipField = "NAME"
            ' The loop for band 1 follows the same pattern as for band 0. Every column is made
            ' NoEdit, and unknown keys are hidden.
            enumCollection = .Bands(1).Columns.GetEnumerator
            Do While enumCollection.MoveNext
                ' As in band 0, the column handed out by the enumerator is configured in place.
                ' The positions are assigned separately after the loop.
                objColumn = enumCollection.Current

                ' allgemeine Einstellungebn
                objColumn.CellActivation = Activation.NoEdit

                ' umwandeln vom Schlüssel
                Select Case objColumn.Key.ToLower
                    ' The button looks the same as in band 0, 25 pixels and unresizable, but its
                    ' tooltip reads "Ansprechpartner verwalten" instead of "Neuer
                    ' Ansprechpartner".
                    Case "xadap"
                        ' den Anfasser einbauen
                        objColumn.Header.Caption = ""
                        objColumn.Style = ColumnStyle.Button
                        objColumn.ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always
                        objColumn.CellButtonAppearance.Image = My.Resources.user_16
                        objColumn.Width = 25
                        objColumn.MinWidth = objColumn.Width
                        objColumn.MaxWidth = objColumn.Width
                        objColumn.AllowRowFiltering = DefaultableBoolean.False
                        objColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                        objColumn.CellAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        objColumn.Header.ToolTipText = "Ansprechpartner verwalten"
                    ' LFDNR is the child band's sort column. Format "0" shows it without decimals
                    ' or grouping.
                    Case "lfdnr"
                        objColumn.Header.Caption = "lfd.Nr."
                        objColumn.Width = 60
                        objColumn.Format = "0"
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "lfd.Nr."
                    Case "anrede"
                        objColumn.Header.Caption = "Anrede"
                        objColumn.Width = 80
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Anrede"

                    Case "name"
                        objColumn.Header.Caption = "Name"
                        objColumn.Width = 150
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Name"
                    Case "vorname"
                        objColumn.Header.Caption = "Vorname"
                        objColumn.Width = 150
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Name 2"
                    ' STRASSE, PLZ and ORT in the child band repeat the layout of the address
                    ' columns STR, PLZ_STR and ORT in band 0.
                    Case "strasse"
                        objColumn.Header.Caption = "Straße"
                        objColumn.Width = 150
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Straße"
                    Case "lkz"
                        objColumn.Header.Caption = "Land"
                        objColumn.Width = 40
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Land"
                    Case "plz"
                        objColumn.Header.Caption = "PLZ"
                        objColumn.Width = 60
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Postleitzahl"
                    Case "ort"
                        objColumn.Header.Caption = "Ort"
                        objColumn.Width = 150
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Ort"

                    ' ABT is a 150-pixel column that only the child band has.
                    Case "abt"
                        objColumn.Header.Caption = "Abt./Pos."
                        objColumn.Width = 150
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Abteilung/Position"
                    Case "tel"
                        objColumn.Header.Caption = "Telefon"
                        objColumn.Width = 80
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Telefon"
                    Case "fax"
                        objColumn.Header.Caption = "Fax"
                        objColumn.Width = 80
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Fax"
                    ' PRIVAT and HANDY are the child band's private and mobile phone columns, both
                    ' 80 pixels wide.
                    Case "privat"
                        objColumn.Header.Caption = "Telefon privat"
                        objColumn.Width = 80
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Telefon privat"
                    Case "handy"
                        objColumn.Header.Caption = "Mobil"
                        objColumn.Width = 80
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Mobil"
                    ' EMAIL1 and EMAIL2 use the EmailLink style, so their values are drawn as mail
                    ' links rather than plain text.
                    Case "email1"
                        objColumn.Header.Caption = "Email 1"
                        objColumn.Width = 100
                        objColumn.Style = ColumnStyle.EmailLink
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Email 1"
                    Case "email2"
                        objColumn.Header.Caption = "Email 2"
                        objColumn.Width = 100
                        objColumn.Style = ColumnStyle.EmailLink
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                        objColumn.Header.ToolTipText = "Email 2"

                    ' As in band 0, any child column without a case is hidden and removed from the
                    ' column chooser.
                    Case Else
                        objColumn.Hidden = True
                        objColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Loop

            ' die Standard-Reihenfolge der Columns festlegen
            intZaehler = 0
            ' Band 1's order runs from XADAP at 0 to EMAIL2 at 15. Each key must exist in the
            ' child band.
            .Bands(1).Columns("XADAP").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(1).Columns("LFDNR").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(1).Columns("ANREDE").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(1).Columns("NAME").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(1).Columns("VORNAME").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(1).Columns("STRASSE").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(1).Columns("LKZ").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(1).Columns("PLZ").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(1).Columns("ORT").Header.VisiblePosition = intZaehler
            intZaehler += 1
            ' ABT is placed at 9, between the address block and the phone numbers.
            .Bands(1).Columns("ABT").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(1).Columns("TEL").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(1).Columns("FAX").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(1).Columns("PRIVAT").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(1).Columns("HANDY").Header.VisiblePosition = intZaehler
            intZaehler += 1
            .Bands(1).Columns("EMAIL1").Header.VisiblePosition = intZaehler
            intZaehler += 1
            ' EMAIL2 takes the last child position, 15.
            .Bands(1).Columns("EMAIL2").Header.VisiblePosition = intZaehler
            intZaehler += 1

        End With


        ' jetzt das gespeicherte Layout laden
        If ugAnzeige.iBSLayoutVerwalten Then
            ' The saved layout is loaded only when the grid's iBSLayoutVerwalten flag is set, and
            ' only after all defaults above. Any settings it restores are therefore applied on top
            ' of the captions, widths and positions set in this handler.
            Call ugAnzeige.iBSLayoutLaden()
        End If

        ' die Spalten in der Show übersetzten
        Call iBSTranslate.iBSTranslateGrid(Me.ugAnzeige)

    End Sub



#End Region


End Class
