' Configures the two-band DRANZ grid, opens the info window, keeps option menus open after certain
' clicks, and highlights function-key buttons on hover. When the grid initialises its layout,
' DRANZ_InitializeLayout styles the parent band (DOZ, LVM, DIM, KTE, PUB) and the child band (KNR,
' BEZ, UMB) and hides every other column. It fixes the column order, adds one sum summary per
' band, and then loads the saved layout and translates the grid. tsm_INFO_Click reads the global
' settings row from KAVOR over ODBC and sets PROGRAMM_INFO from it before showing an owned ANZINFO
' window, or shows an ASK message if no row exists. The remaining handlers reopen drop-downs,
' start editing the UMP cell in KAANZ, or swap button colours and fonts.
Imports System.Data.Odbc
Imports GL
Imports GL.GLModule
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports combit.ListLabel27

Partial Friend Class KABUM218
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Form"

    ''' <summary>
    ''' Runs each time the grid builds its layout. Any exception jumps to the catch and leaves the
    ''' handler, which also skips the layout loading and translation at the end. That happens if
    ''' sender is not an iBSuGrid, if the data has no second band, or if one of the named columns is
    ''' missing, and it leaves the grid only partly styled.
    ''' </summary>
    Private Sub DRANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout
        Try
            '************************************************************************************
            'erstes Band
            '************************************************************************************
            Dim grid As iBSuGrid = Nothing
            grid = CType(sender, iBSuGrid)
            Dim bDRANZ As UltraGridBand = grid.DisplayLayout.Bands(0)
            bDRANZ.ColHeadersVisible = True
            bDRANZ.Layout.Appearance.ForeColor = TLANZ_FARBE_V
            bDRANZ.Layout.Appearance.BackColor = TLANZ_FARBE_H

            ' Empty rows fill the space below the last data row, so the grid area keeps its band
            ' look even with few rows.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem

            e.Layout.UseFixedHeaders = False   'macht Probleme bei Druck

            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns 'z. B. 2 Spalten unsichtbar, 5 von 7 sichtbar hat sonst untere Tabelle unterschiedliche Spaltenbreite

            ' Row filtering is switched off layout-wide and again on each visible column below.
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
            ' etwas außerhalb unteres Detailkopps muß mit **** kennzeichnung erfolgen
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.AllowAddNew = AllowAddNew.No
            e.Layout.Override.AllowDelete = DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle      'damit Zahlen mittig stehen, sonst bei Text oben und bei Zahlen unten
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = DefaultableBoolean.False
            ' RowSelectors is turned off just above, so the selector number style and header
            ' button only take effect if a saved layout turns row selectors back on.
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex ' gibt Laufnummer
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize 'damit Filterbuttom da ist
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single
            e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
            e.Layout.GroupByBox.Hidden = True
            ' nur für gebänderte Detaildarstellung
            e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
            e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid 'damit unter SW nur 1 Linie in Kopf Detail und Fußname
            '************************************************************************************
            e.Layout.Override.MaxSelectedRows = 0   'es geht gar keine Markierung, dann kein farbliches Problem bei Optionen und Drucken
            e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent ' damit bei mehrzeilig durch die Zeilen gesprungen wird
            ' Keeps the parent band's column headers pinned at the top while scrolling.
            e.Layout.Bands(0).Override.HeaderPlacement = HeaderPlacement.FixedOnTop
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            DRANZ.AllowDrop = False
            ' dranz_zh sets the default height of every row before any saved layout is applied.
            DRANZ.DisplayLayout.Override.DefaultRowHeight = dranz_zh
            '************************************************************************************
            If tsm_09.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8 ' andere Schriftgröße als 10 nicht vergessen in Druckroutine
            End If
            '************************************************************************************
            Dim col As UltraGridColumn
            Dim colkey As String
            ' Every column is first disabled, and only the keys matched below are raised to
            ' ActivateOnly, so they can be activated for row selection but not edited. Keys are
            ' lowercased before matching, so a source column named "Doz" or "DOZ" both reach the
            ' "doz" case.
            For Each col In bDRANZ.Columns
                col.CellActivation = Activation.Disabled
                colkey = col.Key.ToLower
                Select Case colkey
                    '.............
                    Case "doz"
                        col.Header.Caption = "OZ"
                        col.Width = 80
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        ' Fixed per-column colours apply only with zebra striping off. With it on,
                        ' iBSuGrid_InitFarben further down sets the colours instead.
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        '.............
                    Case "lvm"
                        col.Header.Caption = "LV Menge"
                        col.Header.ToolTipText = ""
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 60
                        col.SortIndicator = SortIndicator.Disabled
                        ' N2 shows two decimals, while the mask allows three decimal places for
                        ' quantities. The mask only governs typing during editing, which
                        ' ActivateOnly cells do not allow.
                        col.Format = "N2"
                        col.MaskInput = "-nnn,nnn,nnn.nnn"
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        '--------
                        col.Level = 0
                        col.SortIndicator = SortIndicator.Disabled
                        '.............
                    Case "dim"
                        col.Header.Caption = "ME"
                        col.Width = 30
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        '.............
                    Case "kte"
                        col.Header.Caption = "Kurztext"
                        col.Width = 100
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        '.............
                    Case "pub"
                        col.Header.Caption = "Umlage €"
                        col.Header.ToolTipText = ""
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 60
                        col.SortIndicator = SortIndicator.Disabled
                        col.Format = "N2"
                        ' The amount mask allows two decimals, matching the N2 display and the
                        ' summary format below.
                        col.MaskInput = "-nnn,nnn,nnn.nn"
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        '--------
                        col.Level = 0
                        col.SortIndicator = SortIndicator.Disabled
                        '.............
                    Case Else
                        ' Any column not named above stays in the data but is never shown.
                        col.Hidden = True
                End Select
            Next col

            ' Reihenfolge bestimmen, Fixed, Hidden
            Dim colpos As Integer = 0
            ' Visible positions 0 to 4 are set explicitly, so the on-screen order does not depend
            ' on the column order of the data source.
            bDRANZ.Columns("DOZ").Header.VisiblePosition = colpos
            colpos = colpos + 1
            bDRANZ.Columns("LVM").Header.VisiblePosition = colpos
            colpos = colpos + 1
            bDRANZ.Columns("DIM").Header.VisiblePosition = colpos
            colpos = colpos + 1
            bDRANZ.Columns("KTE").Header.VisiblePosition = colpos
            colpos = colpos + 1
            bDRANZ.Columns("PUB").Header.VisiblePosition = colpos
            colpos = colpos + 1

            ' Summary rows sit at the bottom of each row group, with no caption line and no gap
            ' after the footer.
            e.Layout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.Bottom  'nach plausi
            e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.SummaryFooterSpacingAfter = 0
            e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
            e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H
            '**************************************************************************************
            Dim summe1 As SummarySettings = Nothing
            ' A summary is added only while the band has none, so repeated layout initialisations
            ' do not stack duplicate sum rows. Otherwise the existing first summary is reused.
            ' With an English culture, a PUB total of 1234567.5 displays as "1,234,567.50".
            If bDRANZ.Summaries.Count = 0 Then
                summe1 = bDRANZ.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("PUB"))
                summe1.DisplayFormat = "{0:###,###,##0.00}"
                summe1.Appearance.TextHAlign = HAlign.Right
                summe1.Appearance.TextVAlign = VAlign.Middle
                summe1.Tag = "Umlage in €"
                summe1.Appearance.BackColor = FARBE_WIF_H
                summe1.Appearance.BorderColor = FARBE_WIF_V
            Else
                summe1 = bDRANZ.Summaries(0)
            End If

            '**************************************************************************************
            '2. Band
            '**************************************************************************************
            Dim bFINZ As UltraGridBand = grid.DisplayLayout.Bands(1)
            bFINZ.ColHeadersVisible = True
            bFINZ.Layout.Appearance.ForeColor = EKANZ_FARBE_V2
            bFINZ.Layout.Appearance.BackColor = EKANZ_FARBE_H2

            'Optionenvorgabe
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

            ' With zebra striping on, iBSuGrid_InitFarben gets the two alternating
            ' foreground/background colour pairs. Otherwise cells and rows get solid borders and
            ' middle vertical alignment.
            If ZEBRA_EIN = True Then
                iBSuGrid_InitFarben(grid, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
            Else
                grid.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                grid.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                grid.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle      'damit Zahlen mittig stehen, sonst bei Text oben und bei Zahlen unten
            End If
            '************************************************************************************
            For Each col In bFINZ.Columns
                col.CellActivation = Activation.Disabled
                colkey = col.Key.ToLower
                Select Case colkey
                    '.............
                    Case "knr"
                        col.Header.Caption = "KA"
                        col.Width = 30
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.SortIndicator = SortIndicator.Disabled
                        '.............
                    Case "bez"
                        col.Header.Caption = "Bezeichnung"
                        col.Width = 200
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.SortIndicator = SortIndicator.Disabled
                        '.............
                    Case "umb"
                        col.Header.Caption = "Umlage €"
                        col.Width = 80
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellActivation = Activation.ActivateOnly
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = EKANZ_FARBE_V1
                            col.CellAppearance.BackColor = EKANZ_FARBE_H1
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.SortIndicator = SortIndicator.Disabled
                        '.............
                    Case Else
                        col.Hidden = True
                End Select
            Next col

            ' Reihenfolge bestimmen, Fixed, Hidden
            Dim colpos2 As Integer = 0
            ' Fixes the child band's column order as KA, Bezeichnung, Umlage €, regardless of the
            ' source order.
            bFINZ.Columns("KNR").Header.VisiblePosition = colpos2
            colpos2 = colpos2 + 1
            bFINZ.Columns("BEZ").Header.VisiblePosition = colpos2
            colpos2 = colpos2 + 1
            bFINZ.Columns("UMB").Header.VisiblePosition = colpos2
            colpos2 = colpos2 + 1

            ' These summary settings go on the layout-wide override, so they are the same values
            ' already set for the parent band.
            e.Layout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.Bottom  'nach plausi
            e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.SummaryFooterSpacingAfter = 0
            e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
            e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H
            '**************************************************************************************
            Dim summe2 As SummarySettings = Nothing
            ' A sum over the child band's UMB column. Like the parent summary, it is created only
            ' once and reused on later initialisations.
            If bFINZ.Summaries.Count = 0 Then
                summe2 = bFINZ.Summaries.Add(SummaryType.Sum, e.Layout.Bands(1).Columns("UMB"))
                summe2.DisplayFormat = "{0:###,###,##0.00}"
                summe2.Appearance.TextHAlign = HAlign.Right
                summe2.Appearance.TextVAlign = VAlign.Middle
                summe2.Tag = "Summe Umlagen €"
                summe2.Appearance.BackColor = FARBE_WIF_H
                summe2.Appearance.BorderColor = FARBE_WIF_V
            Else
                summe2 = bFINZ.Summaries(0)
            End If

        Catch ex As System.Exception
            Exit Sub
        End Try

        ' The saved layout loads only when layout management is on for DRANZ. Because it runs
        ' after all the defaults above, whatever the loaded layout sets overrides them.
        ' Translation runs last, on the final column set.
        If DRANZ.iBSLayoutVerwalten Then DRANZ.iBSLayoutLaden()      '.BAR.
        iBSTranslate.iBSTranslateGrid(DRANZ)
    End Sub

#End Region

#Region "Anzeige Menü"
    ''' <summary>
    ''' Looks up the global settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE") and uses its INFO
    ''' entry to set PROGRAMM_INFO before opening the info window.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim cmd As New Odbc.OdbcCommand 'Deklaration des SQL-Kommandos
        cmd.Parameters.Clear()
        Dim datei As String
        Try
            With cmd 'Properties des SQL-Kommandos setzen
                .Connection = cnnPGMKAIBS 'Verb zu KAIBS aufbauen
                ' ODBC binds the "?" placeholders by position, not by name. The PROGRAMM parameter
                ' must therefore be added before BENUTZER to match the order in the SQL.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmd
            ' Fill appends to existing rows, so the table is cleared first to keep an earlier
            ' lookup's rows from being read as row 0.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            datei = ""
            ' With no settings row, a one-button message is built: text T0, the other texts and
            ' buttons left empty, and only B0 as "OK". DollarStatus is reset before ASK shows it,
            ' and the handler ends without opening the info window.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                ' Only the first matching row is read. A null DRVOR makes CStr throw, and the
                ' catch below reports it and ends the handler.
                datei = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            End If
            ' GetItemID extracts the INFO entry from the DRVOR text, which is trimmed before the
            ' subfolder is appended. For example, an entry " D:\Info " gives
            ' "D:\Info\Umlageverteilung".
            PROGRAMM_INFO = iBSStr(GetItemID(datei, "INFO")).Trim & "\Umlageverteilung"
        Catch ex As Exception
            ' Errors are passed to Fehlermeldung with the current stack trace, and the handler
            ' ends without showing the info window.
            Dim Fehler = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' The Finally block also runs on the early exit for a missing settings row, so the
            ' command is disposed on every path.
            If Not IsNothing(cmd) Then
                cmd.Dispose()
            End If
        End Try
        ' Not reached after an exception in the block above, nor after the early exit for a
        ' missing settings row.
        Dim f = New ANZINFO
        ' As an owned form, the info window stays in front of this form and is minimised and
        ' closed along with it. It also gets its own taskbar entry and this form's title.
        AddOwnedForm(f)
        f.ShowInTaskbar = True
        f.Text = Me.Text
        Try
            ' Show is non-modal, so the handler returns at once and both windows stay usable.
            f.Show()
            f.Activate()
        Catch ex As Exception
            Dim Fehler = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        ' The remote-support client is started entirely by KAS111.
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    ''' <summary>
    ''' A click on a menu item closes the drop-down. Reopening the options menu and then its EXART
    ''' submenu lets the user keep choosing without navigating back. The parent must be open before
    ''' the child can drop down.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reopens the same EXART submenu after the landscape item is toggled.
    ''' </summary>
    Private Sub tsm_QUER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reopens the options menu and its GRAD submenu after the black-and-white item is toggled.
    ''' </summary>
    Private Sub tsm_SW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SW.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Needs an active row in KAANZ. Focus is set first so that the activated UMP cell can actually
    ''' enter edit mode. The two False arguments pass no Shift or Ctrl state to the action.
    ''' </summary>
    Private Sub tsm_UML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_UML.Click
        If KAANZ.ActiveRow Is Nothing Then Exit Sub
        KAANZ.Focus()
        KAANZ.ActiveCell = KAANZ.ActiveRow.Cells("UMP")
        KAANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is True, setting Checked from code does not run L_SCHRIST or open the
        ' options menu.
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
#End Region

#Region "Buttons"
    ''' <summary>
    ''' On hover, the button gets the highlight colour FTAbs, a new bold 8 pt font in the FTAfx
    ''' family, and keyboard focus.
    ''' </summary>
    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()
    End Sub

    ''' <summary>
    ''' On leave, the idle colour FTAbi and the shared font FTAf0 restore the normal look.
    ''' </summary>
    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub
    ''' <summary>
    ''' F3, F5, F7 and F8 repeat the same enter and leave pair as F2.
    ''' </summary>
    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        F3.ForeColor = FTAbs
        F3.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F3.Focus()
    End Sub

    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0
    End Sub

    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub
    ''' <summary>
    ''' F12 gets the same hover colour, bold font and focus as the other function-key buttons.
    ''' </summary>
    Private Sub F12_MouseEnter(sender As Object, e As EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F12.Focus()
    End Sub

#End Region

End Class
