' Builds the program menu shown in the PMANZ grid of the QUICKY form and turns grid input into
' program launches. L_HOLE_PM fills a two-table DataSet of program groups and their entries,
' linked by the group key, so the grid shows groups as parent rows with entries beneath them.
' PMANZ_InitializeLayout then hides every column of both bands except the caption. A click toggles
' a group's expansion and stores the chosen entry's NAM and VNA in QUICKY_NAM/QUICKY_BEZ and
' DRAG_NAM/DRAG_BEZ, while a double-click or Enter on an entry writes its number into FOLGE and
' clicks F8. The scroll and double-click handlers share NichtsMachen, so the first double-click
' after a scroll is ignored.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Imports GL
Imports GL.RTVB_Extensions
Imports CYLARIA.ENTW.iBS

Partial Public Class QUICKY
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Rebuilds the menu data from scratch: table PGR holds one row per group (key, caption) and
    ''' table VAR one row per program (group key, number VNR, caption VNA, program name NAM). Which
    ''' rows are added depends on Modal, the FM_ flags, AppVar.BENUTZER and AppVar.BEZ_FIRMA. Every
    ''' group key used in VAR must also be added to PGR, because the relation added at the end
    ''' enforces it.
    ''' </summary>
    Private Sub L_HOLE_PM()

        'Modus 1: Ganze Auflistung
        Dim ds As New DataSet
        Dim Liste As New DataTable
        Liste.TableName = "PGR"
        Liste.Columns.Add("PGR", GetType(String))
        Liste.Columns.Add("GNA", GetType(String))
        ds.Tables.Add(Liste)

        Dim Liste1 As New DataTable
        Liste1.TableName = "VAR"
        Liste1.Columns.Add("PGR", GetType(String))
        Liste1.Columns.Add("VNR", GetType(String))
        Liste1.Columns.Add("VNA", GetType(String))
        Liste1.Columns.Add("NAM", GetType(String))
        ds.Tables.Add(Liste1)

        ' Detaches the grid from any earlier DataSet; it is bound again only at the end, once both
        ' tables and the relation are complete.
        PMANZ.DataSource = Nothing

        ' In modal use the LVS group drops the 111 to 1119 entries and its caption names only
        ' position editing; the 113 entries below are added in either case.
        If Not Modal Then
            Liste.Rows.Add("LVS", "Projekt+Positionsbearbeitung")
        Else
            Liste.Rows.Add("LVS", "Positionsbearbeitung")
        End If
        If Not Modal Then
            Liste1.Rows.Add("LVS", "111", "111 Projektverwaltung", "KABPR111")
            Liste1.Rows.Add("LVS", "1111", "111·1 OZ Maske", "KABOZ111")
            Liste1.Rows.Add("LVS", "1112", "111·2 Zuschläge", "KABZG111")
            Liste1.Rows.Add("LVS", "1113", "111·3 Kostenarten", "KABKA111")
            Liste1.Rows.Add("LVS", "1114", "111·4 Positionsarten", "KABPA111")
            Liste1.Rows.Add("LVS", "1115", "111·5 EP Aufteilung", "KABEA111")
            Liste1.Rows.Add("LVS", "1116", "111·6 Angebotstexte", "KABAT111")
            Liste1.Rows.Add("LVS", "1117", "111·7 Auftragsdaten", "KABAD111")
            Liste1.Rows.Add("LVS", "1118", "111·8 Nachlässe", "KABSB111")
            Liste1.Rows.Add("LVS", "1119", "111·9 Kostenträger", "KABKT111")
        End If
        Liste1.Rows.Add("LVS", "113", "113 Positionsverwaltung", "KABPO113")
        Liste1.Rows.Add("LVS", "1131", "113·1 Kopieren von Positionen", "KABKO113")
        Liste1.Rows.Add("LVS", "1132", "113·2 Kostenabgleich von Positionen", "KABKA215")
        Liste1.Rows.Add("LVS", "1133", "113·3 Umbenennen von Positionen", "KABUP113")
        Liste1.Rows.Add("LVS", "1134", "113·4 Globaländerung von Positionen", "KABGL113")
        Liste1.Rows.Add("LVS", "1135", "113·5 Sammeländerung von Positionen", "KABSA113")
        Liste1.Rows.Add("LVS", "1136", "113·6 Drucken von Positionen", "KAL113")
        ' Each optional group adds its parent row inside the same If as its entries, so no entry
        ' is ever added without its group row.
        If FM_AUS Then
            Liste.Rows.Add("AUS", "Ausschreibung")
            Liste1.Rows.Add("AUS", "115", "115 Ausschreibung", "KABGO115")
            Liste1.Rows.Add("AUS", "280", "280 Druck Ausschreibung", "KAL280")
            Liste1.Rows.Add("AUS", "285", "285 Druck Preisspiegel", "KAL285")
        End If
        If FM_KAL Then
            Liste.Rows.Add("KAL", "Kalkulation")
            Liste1.Rows.Add("KAL", "210", "210 Schnellkalkulation", "KABSK210")
            Liste1.Rows.Add("KAL", "213", "213 Kurzkalkulation", "KABKK213")
            Liste1.Rows.Add("KAL", "215", "215 Tabellarische Kalkulation", "KABTK215")
            Liste1.Rows.Add("KAL", "220", "220 EKT Kalkulation", "KABEN220")
            Liste1.Rows.Add("KAL", "250", "250 Druck Angebot", "KAL250")
            Liste1.Rows.Add("KAL", "255", "255 Urkalkulation", "KABUR255")
            Liste1.Rows.Add("KAL", "265", "265 Formblatt 221 [EFB 1a]", "KAL265")
            Liste1.Rows.Add("KAL", "266", "266 Formblatt 223 [EFB Preis 2]", "KAL266")
            Liste1.Rows.Add("KAL", "268", "268 Nachunternehmerleistungen", "KAL268")
        End If

        ' Both flags start True and are only cleared below; the user name tested below skips both
        ' checks and keeps every entry.
        Dim Nachkalk_Violette As Boolean = True
        Dim Nachkalk_andere As Boolean = True
        ' Takes characters 6 to 9, 3 to 4 and 0 to 1 of today's default date string, giving year,
        ' month and day as eight-digit text when that string has the day.month.year layout, e.g.
        ' "dd.MM.yyyy" becomes "yyyyMMdd"; it is compared as text against cutoff strings below.
        Dim HEUTE As String = Date.Today.ToString.Substring(6, 4) & Date.Today.ToString.Substring(3, 2) & Date.Today.ToString.Substring(0, 2)

        If AppVar.BENUTZER = "xy" Then
        Else
            ' Entry 500 stays visible only when the lower-cased company name contains one of two
            ' fixed substrings.
            If AppVar.BEZ_FIRMA.ToLower.IndexOf("kranwerk") < 0 Then
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") < 0 Then
                    Nachkalk_Violette = False
                End If
            End If
        End If

        If AppVar.BENUTZER = "xy" Then
        Else
            ' Entry 510 is hidden unless the company name contains one of three substrings, or
            ' contains a fourth while HEUTE sorts before the fixed cutoff; "And" evaluates both
            ' sides, and neither side changes any state.
            If Not (AppVar.BEZ_FIRMA.ToLower.IndexOf("feldhaus") >= 0 And HEUTE < "20150531") _
            AndAlso AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") < 0 _
            AndAlso AppVar.BEZ_FIRMA.ToLower.IndexOf("steinwerk") < 0 _
            AndAlso AppVar.BEZ_FIRMA.ToLower.IndexOf("talbau") < 0 Then
                Nachkalk_andere = False
            End If
        End If
        If FM_MAS Then
            Liste.Rows.Add("MAS", "Mengenermittlung")
            Liste1.Rows.Add("MAS", "300", "300 Gesamtmengenfaktura", "KABGM300")
            Liste1.Rows.Add("MAS", "305", "305 Teilmengenfaktura", "KABTM305")
            Liste1.Rows.Add("MAS", "310", "310 Mengenermittlung", "KABME310")
            Liste1.Rows.Add("MAS", "350", "350 Rechnungsschreibung", "KAL350")
            Liste1.Rows.Add("MAS", "370", "370 Druck Mengenermittlung", "KAL370")
            Liste1.Rows.Add("MAS", "373", "373 Druck Mengen Soll/Ist-Vergleich", "KAL373")
            Liste1.Rows.Add("MAS", "374", "374 Druck Minder/Mehrmengenertrag", "KAL374")
            ' The two flags computed above gate only these two entries inside the MAS group; entry
            ' 795 is added again under DAT with the same NAM.
            If Nachkalk_Violette Then Liste1.Rows.Add("MAS", "500", "500 Kostenerfassung", "KABKO500")
            If Nachkalk_andere Then Liste1.Rows.Add("MAS", "510", "510 Nachkalkulation", "KABNK510")
            Liste1.Rows.Add("MAS", "795", "795 Sollkosten-->Controlling", "KABUB795")
        End If
        If FM_ALF Then
            Liste.Rows.Add("ALF", "Allgemeinfaktura")
            Liste1.Rows.Add("ALF", "380", "380 Allgemeinfaktura", "KABRK300")
        End If
        ' Same pattern for the DB evaluation group: it is kept for the special user, or when the
        ' company name contains one of two substrings, or contains a third while HEUTE sorts
        ' before a fixed cutoff string; otherwise the whole DB_ group, parent row included, is
        ' left out.
        Dim DB_Auswertungen As Boolean
        DB_Auswertungen = True
        If AppVar.BENUTZER = "xy" Then
        Else
            If AppVar.BEZ_FIRMA.ToLower.IndexOf("bergform") < 0 Then
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") < 0 Then
                    If AppVar.BEZ_FIRMA.ToLower.IndexOf("xxxx") >= 0 And HEUTE < "2015MMTT" Then
                    Else
                        DB_Auswertungen = False
                    End If
                End If
            End If
        End If
        If DB_Auswertungen Then
            Liste.Rows.Add("DB_", "DB Auswertungen")
            Liste1.Rows.Add("DB_", "600", "600 Anlage 4.4 DB Kalkulationsmittellohn", "KAL600")
            Liste1.Rows.Add("DB_", "601", "601 Anlage 4.1 DB Kalkulationsschlußblatt", "KAL601")
            Liste1.Rows.Add("DB_", "602", "602 Anlage 4.2 DB Angaben zur Preisermittlung", "KAL602")
            Liste1.Rows.Add("DB_", "603", "603 Anlage 4.6 DB Leistungsgeräte", "KAL603")
            Liste1.Rows.Add("DB_", "604", "604 Anlage 4.7 DB Bereitstellungsgeräte", "KAL604")

        End If
        ' The DAT, STA and EIN groups are always added; within them only entry 999 is limited to
        ' the special user.
        Liste.Rows.Add("DAT", "Datenaustausch")
        Liste1.Rows.Add("DAT", "700", "700 Projektarchivierung", "KABAR700")
        Liste1.Rows.Add("DAT", "710", "710 Projektrearchivierung", "KABRA710")
        Liste1.Rows.Add("DAT", "720", "720 Datenimport GAEB", "KABDT111")
        Liste1.Rows.Add("DAT", "722", "722 Datenimport Excel", "KABEU111")
        Liste1.Rows.Add("DAT", "730", "730 Export GAEB [DA11...]", "KABA8730")
        Liste1.Rows.Add("DAT", "790", "790 Stammdaten Export+Import", "KABIE790")
        Liste1.Rows.Add("DAT", "795", "795 Sollkosten-->Controlling", "KABUB795")
        Liste.Rows.Add("STA", "Stammdaten")
        Liste1.Rows.Add("STA", "001", "001 Firmentabellen", "KASFT001")
        Liste1.Rows.Add("STA", "002", "002 Adressen", "GLADRESSEN")
        Liste1.Rows.Add("STA", "003", "003 Mengeneinheiten", "GLME")
        Liste1.Rows.Add("STA", "004", "004 Positionsartenverwaltung", "KASPA004")
        Liste1.Rows.Add("STA", "006", "006 Gruppen [Gewerke, Warengruppen...]", "KASGW006")
        Liste1.Rows.Add("STA", "007", "007 Projektstati", "KASST007")
        Liste1.Rows.Add("STA", "008", "008 Belegkreise", "KASBK008")
        Liste1.Rows.Add("STA", "009", "009 Textbausteine", "KASTX009")
        Liste1.Rows.Add("STA", "010", "010 Kostenarten", "KASKA010")
        Liste1.Rows.Add("STA", "012", "012 Stammdatenarten", "KASSA012")
        Liste1.Rows.Add("STA", "015", "015 Kataloge", "KASKT015")
        Liste1.Rows.Add("STA", "020", "020 Material", "KASMA020")
        Liste1.Rows.Add("STA", "022", "022 Geräte", "KASGE022")
        Liste1.Rows.Add("STA", "024", "024 Lohn", "KASLO024")
        Liste1.Rows.Add("STA", "025", "025 Stammdatenmasken", "KASSM025")
        Liste1.Rows.Add("STA", "030", "030 Stammteilleistungen", "KASTL030")
        Liste1.Rows.Add("STA", "080", "080 Formelbausteine", "KASFO080")
        Liste.Rows.Add("EIN", "Einstellungen")
        Liste1.Rows.Add("EIN", "900", "900 Benutzereinstellungen", "KADFA900")
        Liste1.Rows.Add("EIN", "920", "920 Globaleinstellungen", "KADGL920")
        Liste1.Rows.Add("EIN", "995", "995 Prüfprogramme", "KADPP995")
        If AppVar.BENUTZER = "xy" Then
            Liste1.Rows.Add("EIN", "999", "999 Datensicherung", "FTP999")
        End If

        '//--Verbindet zwei Tabellen
        Dim PrimaryKeyColumn As DataColumn() = New DataColumn() {ds.Tables("PGR").Columns("PGR")}
        Dim ForeignKeyColumn As DataColumn() = New DataColumn() {ds.Tables("VAR").Columns("PGR")}
        ' S1_S0 makes each PGR row the parent of the VAR rows with the same PGR value. Adding it
        ' to the DataSet also creates a unique constraint on PGR.PGR and a foreign key on VAR.PGR,
        ' so a duplicate group row or an entry whose group is missing raises an exception here.
        Dim myDataRelation As New DataRelation("S1_S0", PrimaryKeyColumn, ForeignKeyColumn)
        ds.Relations.Add(myDataRelation)
        ' Binding makes the grid raise InitializeLayout, where band 0 (PGR) and band 1 (VAR) are
        ' styled.
        PMANZ.DataSource = ds

    End Sub
    ''' <summary>
    ''' Any scroll arms NichtsMachen, which makes PMANZ_DoubleClick ignore the next double-click
    ''' once.
    ''' </summary>
    Private Sub PMANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles PMANZ.AfterRowRegionScroll
        NichtsMachen = True
    End Sub


    ''' <summary>
    ''' Only entry rows have a VNR cell; on a group row reading it throws, and the catch turns the
    ''' double-click into an expand/collapse toggle instead of a launch. A missing active row also
    ''' ends up in the catch, which then exits.
    ''' </summary>
    Private Sub PMANZ_DoubleClick(sender As Object, e As EventArgs) Handles PMANZ.DoubleClick
        ' Consumes the flag set by scrolling, so one double-click is skipped and the next one
        ' works normally.
        If NichtsMachen Then
            NichtsMachen = False
            Exit Sub
        End If
        Try
            FOLGE.Value = iBSInt(PMANZ.ActiveRow.Cells("VNR").Value)
        Catch ex As Exception
            If PMANZ.ActiveRow Is Nothing Then Exit Sub
            If Not PMANZ.ActiveRow.Expanded Then
                PMANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
            Else
                PMANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
            End If
            Exit Sub
        End Try
        ' The wait cursor is set before F8 is clicked, which goes on with the program number just
        ' written into FOLGE.
        Cursor.Current = Cursors.WaitCursor
        F8.PerformClick()

    End Sub

    ''' <summary>
    ''' Arrow keys are taken over from the grid: up and down move across the expanded tree, right
    ''' and left expand or collapse the active row. Page Down (34), Home (36), Tab (9) and End (35)
    ''' have empty cases, so e.Handled stays False and the grid's default handling runs.
    ''' </summary>
    Private Sub PMANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles PMANZ.KeyDown

        Select Case e.KeyValue
            Case 38  '--Up
                PMANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case 40  '--Down
                PMANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case 39 '--->
                PMANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                e.Handled = True
            Case 37 '--<--
                PMANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                e.Handled = True
            Case 34
            Case 36 '--Pos1
            ' Enter repeats the double-click logic, except that NichtsMachen is neither checked
            ' nor reset here; Exit Select leaves without launching when the active row is a group
            ' or missing.
            Case 13
                Try
                    FOLGE.Value = iBSInt(PMANZ.ActiveRow.Cells("VNR").Value)
                Catch ex As Exception
                    If PMANZ.ActiveRow Is Nothing Then Exit Select
                    If Not PMANZ.ActiveRow.Expanded Then
                        PMANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                    Else
                        PMANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                    End If
                    Exit Select
                End Try
                Cursor.Current = Cursors.WaitCursor
                F8.PerformClick()
            Case 9 ' Tabulator
            Case 35
        End Select

    End Sub

    ''' <summary>
    ''' Toggles the active row's expansion, then stores the clicked entry's NAM and VNA in
    ''' QUICKY_NAM/QUICKY_BEZ and copies them to DRAG_NAM/DRAG_BEZ. A group row has no NAM/VNA
    ''' cells, so the catch clears all four fields and no value from an earlier click remains.
    ''' </summary>
    Private Sub PMANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles PMANZ.ClickCell
        If Not PMANZ.ActiveRow.Expanded Then
            PMANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
        Else
            PMANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
        End If
        Try
            QUICKY_NAM = iBSStr(PMANZ.ActiveRow.Cells("NAM").Value).Trim
            QUICKY_BEZ = iBSStr(PMANZ.ActiveRow.Cells("VNA").Value).Trim
            DRAG_NAM = QUICKY_NAM
            DRAG_BEZ = QUICKY_BEZ
        Catch ex As Exception
            QUICKY_NAM = ""
            QUICKY_BEZ = ""
            DRAG_NAM = ""
            DRAG_BEZ = ""
        End Try


    End Sub


#Region "Drag+Drop"
    ''' <summary>
    ''' Starts a drag that carries the grid's selected-rows collection with the Move effect;
    ''' MaxSelectedRows is set to 1, so this holds at most one row.
    ''' </summary>
    Private Sub PMANZ_SelectionDrag(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PMANZ.SelectionDrag
        PMANZ.DoDragDrop(PMANZ.Selected.Rows, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Runs once the DataSet is bound: cells are made read-only, selection is single-row, and
    ''' filtering, adding and deleting are switched off. Column headers are hidden, and in each band
    ''' only the caption column stays visible. Any exception is reported through Fehlermeldung, and
    ''' the method returns before translation, saved-layout loading and Show.
    ''' </summary>
    Private Sub PMANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles PMANZ.InitializeLayout
        Try

            Dim MyGrid As iBSuGrid = Nothing
            MyGrid = DirectCast(sender, iBSuGrid)
            ' Band 0 is the PGR table and band 1 the VAR table beneath it; Bands(1) exists only
            ' because L_HOLE_PM added the S1_S0 relation.
            Dim Band As UltraGridBand = MyGrid.DisplayLayout.Bands(0)
            Band.ColHeadersVisible = False

            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
            e.Layout.UseFixedHeaders = False
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False    'Filtermöglichkeit in den Spalten
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button  ' DAS Fixierungssymbol wird angezeigt
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.AllowAddNew = AllowAddNew.No ' Kein Neuanlegen mit leeren werten
            e.Layout.Override.AllowDelete = DefaultableBoolean.False     ' kein Löschen erlauben
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle ' Textschrift ist vertikal mittig im Feld
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
            e.Layout.GroupByBox.Hidden = True
            ' These assignments replace the Silver border colours set above, so TLANZ_FARBE_H is
            ' the colour that takes effect.
            e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H  '--Farbe von dieser Zeile
            e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H

            e.Layout.BorderStyle = UIElementBorderStyle.Solid
            e.Layout.BorderStyle = UIElementBorderStyle.Dashed
            '--------RowLayout.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.AcrossRows

            e.Layout.Bands(0).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.OncePerGroupedRowIsland
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
            PMANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            PMANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            PMANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            PMANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            PMANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            PMANZ.AllowDrop = True
            '---------
            Dim ColIndex As Integer
            Dim Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn
            ' Every column starts Disabled; GNA alone is switched to ActivateOnly so it can become
            ' active and take clicks without being edited, and the other columns are hidden.
            For Each Spalte In Band.Columns()
                Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                Dim SplName As String = Spalte.Key()
                Select Case SplName.ToLower
                    Case "gna"
                        Spalte.Header.Caption = ""
                        Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.Header.Appearance.BackColor = HeaderFarbe
                        Spalte.Header.ToolTipText = "Programm"
                        Spalte.Width = 40
                        Spalte.CellAppearance.TextHAlign = HAlign.Left
                        Spalte.CellActivation = Activation.ActivateOnly
                        Spalte.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        Spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                        Spalte.CellAppearance.BackColor = TLANZ_FARBE_H
                        Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Spalte.SortIndicator = SortIndicator.Descending
                    Case Else
                        Spalte.Hidden = True
                        Continue For
                End Select
            Next
            ' GNA is placed first and is the only visible column of band 0.
            ColIndex = 0
            Band.Columns("GNA").Header.VisiblePosition = ColIndex
            ColIndex += 1
            Dim Band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = MyGrid.DisplayLayout.Bands(1)
            Band1.ColHeadersVisible = False
            Band1.Layout.Appearance.ForeColor = EKANZ_FARBE_V2
            Band1.Layout.Appearance.BackColor = EKANZ_FARBE_H2
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            MyGrid.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Dashed
            MyGrid.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Dashed
            MyGrid.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle ' Textschrift ist vertikal mittig im Feld

            ' Same treatment for the entry band: only VNA becomes ActivateOnly and visible, and
            ' NAM, VNR and PGR are hidden although ClickCell still reads NAM and VNR from them.
            For Each Spalte In Band1.Columns()
                Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                Dim Spalten_Name As String = Spalte.Key.ToLower()
                Select Case Spalten_Name
                    Case "vna"
                        Spalte.Header.Caption = ""
                        Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.Header.Appearance.BackColor = HeaderFarbe
                        Spalte.Width = 30
                        Spalte.CellAppearance.TextHAlign = HAlign.Left
                        Spalte.CellActivation = Activation.ActivateOnly
                        Spalte.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        Spalte.CellAppearance.ForeColor = EKANZ_FARBE_V1
                        Spalte.CellAppearance.BackColor = EKANZ_FARBE_H1
                        Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    Case Else
                        Spalte.Hidden = True
                        Continue For
                End Select
            Next
            ColIndex = 0
            Band1.Columns("VNA").Header.VisiblePosition = ColIndex
            ColIndex += 1
        Catch ex As Exception
            ' Builds the error report from the current stack trace and the exception; the Return
            ' skips translation, layout loading and Show.
            Dim st As New StackTrace()
            Dim Meldung As New Fehlermeldung(st, ex, False, "")
            Return
        End Try
        ' Translation and, when layout management is enabled for the grid, loading a saved layout
        ' run after the defaults above, so a saved layout can replace them.
        iBSTranslateGrid(CType(PMANZ, UltraGrid))
        If PMANZ.iBSLayoutVerwalten Then
            PMANZ.iBSLayoutLaden()
        End If
        PMANZ.Show()
    End Sub

#End Region

End Class
