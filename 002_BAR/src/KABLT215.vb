' Lists the KASTL rows of one catalog in the TLANZ grid so that the user can pick one and pass its
' number back to the owning form. On load, L_START opens two ODBC connections and calls L_HOLE_VG.
' L_HOLE_VG restores window, sort and menu settings from the KAVOR row for this form name and
' user, then resolves the catalog through KAUSER and KASKAT into uk_tl. L_TL_EIN then reads the
' matching KASTL rows into dtKASTL and binds them to TLANZ through dvKASTL, which the search box
' filters. A click, Enter or a double-click passes the OZ cell to L_UEB, which calls the owner's
' L_KABLT215_LM. L_SETZE_VG writes the settings back to KAVOR after option changes, on F7 and when
' the form closes.
Option Explicit On

Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW


Partial Friend Class KABLT215
    Inherits iBS.iBSForm

    ''' <summary>
    ''' Window title, assigned to Text in L_START before L_HOLE_VG and L_TL_EIN run, and translated
    ''' afterwards in the Load handler.
    ''' </summary>
    Dim Me_Text As String = "Liste Stammteilleistungen"
    ''' <summary>
    ''' AppVar supplies the connection strings, FIRMA, BENUTZER and LayoutVerwalten values read in
    ''' L_START and in the KAVOR and KAUSER queries.
    ''' </summary>
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    'Datenbankverbindungen
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Both connections are opened in L_START and closed in KABLT215_FormClosed; every query in
    ''' this file runs on cnnPGMKAIBS.
    ''' </summary>
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection
    Dim transPGM As OdbcTransaction

    'DataAdapter
    Dim daKAVOR As New OdbcDataAdapter
    ''' <summary>
    ''' dtKAVOR and daKAVOR are shared by L_HOLE_VG, L_SETZE_VG and tsm_INFO_Click. Each of them
    ''' replaces the SelectCommand and clears and refills the table, so the table holds whatever the
    ''' last caller selected.
    ''' </summary>
    Dim dtKAVOR As New DataTable
    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim daKASKAT As New OdbcDataAdapter
    Dim dtKASKAT As New DataTable
    Dim daKASGEW As New OdbcDataAdapter
    Dim dtKASGEW As New DataTable
    ''' <summary>
    ''' dtKASTL is replaced by a new DataTable on every L_TL_EIN run and afterwards carries the five
    ''' display columns added there.
    ''' </summary>
    Dim daKASTL As New OdbcDataAdapter
    Dim dtKASTL As New DataTable
    ''' <summary>
    ''' This view is bound to TLANZ and is handed to SUCHEN by SUEIN_TextChanged. L_TL_EIN and
    ''' F3_Click each create a new one.
    ''' </summary>
    Dim dvKASTL As DataView
    ''' <summary>
    ''' Set in L_TL_EIN from dtKASTL and read back by F3_Click to rebuild the unfiltered view.
    ''' </summary>
    Dim orKASTL As New DataTable
    ''' <summary>
    ''' True while the form starts up. While it is set, tsm_NORM_Click, tsm_SCHRIST_CheckedChanged
    ''' and SUEIN_KeyDown return at once. L_START clears it at its end, and the first Paint clears
    ''' it as well.
    ''' </summary>
    Dim StartMerker As Boolean = True
    ''' <summary>
    ''' Saved window position from DRVOR. An X_POS of 0 makes L_HOLE_VG centre the form instead of
    ''' placing it.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    ''' <summary>
    ''' Row count of the last KASTL read, used as the progress bar maximum; set to 0 when the
    ''' catalog is empty.
    ''' </summary>
    Dim tlzae As Integer = 0

    ''' <summary>
    ''' Catalog key taken from KASKAT.UK_TL in L_HOLE_VG and bound as the KATALOG parameter in
    ''' L_TL_EIN. It stays empty if the catalog lookup fails.
    ''' </summary>
    Dim uk_tl As String = ""

    ''' <summary>
    ''' Set to True by the grid's scroll, expand and collapse handlers.
    ''' </summary>
    Dim KeineEvents As Boolean = True
    '******************************************************************************************
    'Über Funktionstasten oder Menüeinträge aufgerufene Unterprogramme
    '******************************************************************************************
    Private Sub L_UEB(_tnr As String)
        '*************************************************************************************
        'Übergabe der gewählten Nummer=_tnr an das aufrufende Programm
        'Je nach Owner (KABTK215 oder KABEN220) wird L_KABLT215_LM aufgerufen
        '*************************************************************************************
        If Not Owner.Text.IndexOf("215") < 0 Then
            ' The owner is recognised by its title text. If the title contains "215" but the owner
            ' is not a KABTK215, the cast throws, the exception is swallowed and no number is
            ' passed.
            Try
                CType(Owner, KABTK215).L_KABLT215_LM(_tnr)
            Catch ex As Exception
            End Try
        End If

        ' This test runs independently of the first one, so an owner whose title contains both
        ' "215" and "220" gets both casts tried. After the hand-over, a checked tsm_NFE clicks F2,
        ' which minimizes this form through F2_Click.
        If Not Owner.Text.IndexOf("220") < 0 Then
            Try
                CType(Owner, KABEN220).L_KABLT215_LM(_tnr)
            Catch ex As Exception
            End Try
        End If
        '********************** Hier geht die Übernahme ********************
        If tsm_NFE.Checked = True Then F2.PerformClick()
    End Sub
    '
    Private Sub L_TL_EIN()
        ' The status text and Refresh are issued before the blocking query so that the message is
        ' painted while the user waits.
        iBS_SetStatusText("Einlesen Teilleistungen aktiv...")
        Refresh()
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            ' The two statements differ only in ORDER BY. Both use the same three positional ODBC
            ' '?' markers, so the Parameters.Add calls below must stay in the order FIRMA,
            ' KATALOG, NUMMER.
            If tsm_SORT_NR.Checked = True Then
                cmd.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            Else
                cmd.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY BEZ"
            End If
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
            cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_tl
            ' NUMMER is bound as Char, so the database compares it as text with "0". A row whose
            ' NUMMER is exactly "0" is excluded.
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            'analog jeder Position aus dem Cursor eine Zeile erzeugen
            cmd.CommandType = CommandType.Text

            ' A fresh table is created on every run. Reusing the previous one would make the
            ' Columns.Add calls below throw on the already existing OZ, BZ, EK, ST and ALL
            ' columns.
            daKASTL.SelectCommand = cmd
            dtKASTL = New DataTable
            dtKASTL.Clear()
            daKASTL.Fill(dtKASTL)
            'Wenn der Cursor leer ist entsprechende Meldung und tschüss

            If dtKASTL.Rows.Count = 0 Then
                ' Empty catalog: a one-button message is built as key/value text in ASKText and
                ' shown by ASK. The grid is then unbound, and the method returns before any
                ' columns are added or the progress bar is shown.
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Teilleistungen im Katalog '" & uk_tl & "' vorhanden!")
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
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                tlzae = 0

                ' The grid stays visible but loses its data source, so rows from an earlier
                ' catalog or sort order disappear.
                TLANZ.Show()
                TLANZ.DataSource = Nothing

                Exit Sub    'Raus
            End If
            '
            'Cursor ist nicht leer, also geht es weiter
            'Zeilenzähler für die Progressbar erfassen
            tlzae = dtKASTL.Rows.Count
            'Progressbar einschalten
            L_PB_ANZ("EIN", tlzae)
            'Daten anpassen
            dtKASTL.Columns.Add("OZ", GetType(String))
            ' The display columns are string copies. The grid shows the formatted text, while the
            ' raw NUMMER, BEZ, KOS and STD values stay in their own, hidden columns.
            dtKASTL.Columns.Add("BZ", GetType(String))
            dtKASTL.Columns.Add("EK", GetType(String))
            dtKASTL.Columns.Add("ST", GetType(String))
            dtKASTL.Columns.Add("ALL", GetType(String))
            Dim akt_position As Integer = 0
            For z As Integer = 0 To dtKASTL.Rows.Count - 1
                ' One progress step per row. The maximum equals tlzae, so the bar is full after
                ' the last row.
                UPB.PerformStep()
                Dim dr As DataRow = dtKASTL.Rows.Item(z)
                Dim gesamt As Integer = dtKASTL.Rows.Count
                dr("OZ") = iBSStr(dtKASTL.Rows.Item(z).Item("NUMMER")).Trim
                dr("BZ") = iBSStr(dtKASTL.Rows.Item(z).Item("BEZ")).Trim
                dr("ME") = iBSStr(dtKASTL.Rows.Item(z).Item("ME")).Trim
                ' The format uses the current culture's separators. For example, a KOS of 1234.5
                ' becomes "1,234.50" under en-US and "1.234,50" under de-DE.
                dr("EK") = iBSDec(dtKASTL.Rows.Item(z).Item("KOS")).ToString("###,###,##0.00")
                ' Four decimals are used for hours, so an STD of 2.5 is shown as "2.5000".
                dr("ST") = iBSDec(dtKASTL.Rows.Item(z).Item("STD")).ToString("###,###,##0.0000")
                ' A cost or hour value of zero is shown as an empty cell rather than as "0.00" or
                ' "0.0000".
                If iBSDec(dtKASTL.Rows.Item(z).Item("KOS")) = 0 Then
                    dr("EK") = ""
                End If
                If iBSDec(dtKASTL.Rows.Item(z).Item("STD")) = 0 Then
                    dr("ST") = ""
                End If
                ' ALL joins the raw, untrimmed NUMMER, BEZ and ME values with no separator. For
                ' example, "A1", "Wall" and "m" give "A1Wallm".
                dr("ALL") = dr("NUMMER") & dr("BEZ") & dr("ME")
            Next
            'Progressbar Ende aber nicht ausblenden
            L_PB_ANZ("AUS", 0)

            'Die Sichten erzeugen
            '1. Die orginal Tabelle zum Rücksichern durch Suchen rückgängig machen
            orKASTL = dtKASTL
            '2. Default is der Suchausdruck
            dvKASTL = New DataView(dtKASTL)
            ' orKASTL, assigned just above, refers to this same DataTable object. The view starts
            ' without a filter, and binding it below raises TLANZ_InitializeLayout.
            dvKASTL.RowFilter = ""
            'Zuweisung des Datenbereiches
            TLANZ.DataSource = dvKASTL

        Catch
            '
            Dim st As New StackTrace
            ' A Fehlermeldung is built from the current stack trace and the exception. The method
            ' then leaves, and TLANZ keeps the data source it had before.
            Dim obj As Fehlermeldung
            obj = New Fehlermeldung(st, Err.GetException())
            Exit Sub
        Finally
            '
            If Not cmd Is Nothing Then cmd.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Scrolling the grid, like expanding or collapsing a row, only sets KeineEvents.
    ''' </summary>
    Private Sub TLANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles TLANZ.AfterRowRegionScroll
        KeineEvents = True

    End Sub

    ''' <summary>
    ''' CellClickAction is RowSelect, so the clicked row becomes the active row, and its trimmed OZ
    ''' is handed over on a single click.
    ''' </summary>
    Private Sub TLANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles TLANZ.ClickCell
        L_UEB(iBSStr(TLANZ.ActiveRow.Cells("OZ").Value).Trim)
    End Sub

    ''' <summary>
    ''' Handles double-clicks on parts of the grid outside any cell.
    ''' </summary>
    Private Sub TLANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TLANZ.MouseDoubleClick
        ' A double-click on a cell has already been handed over by ClickCell.
        Dim el As Infragistics.Win.UIElement = TLANZ.DisplayLayout.UIElement.ElementFromPoint(e.Location)
        ' The element under the mouse is resolved from the grid's UI element tree. When its
        ' context contains a cell, the method exits, so only double-clicks outside cells, for
        ' example on a row selector, reach L_UEB here.
        If el IsNot Nothing AndAlso el.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridCell)) IsNot Nothing Then Exit Sub
        ' Needed for an empty or unbound grid, where reading ActiveRow.Cells would fail.
        If TLANZ.ActiveRow Is Nothing Then Exit Sub
        L_UEB(iBSStr(TLANZ.ActiveRow.Cells("OZ").Value).Trim)
    End Sub

    ''' <summary>
    ''' Expanding or collapsing a row only sets KeineEvents.
    ''' </summary>
    Private Sub TLANZ_AfterRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles TLANZ.AfterRowExpanded
        KeineEvents = True
    End Sub

    Private Sub TLANZ_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles TLANZ.AfterRowCollapsed
        KeineEvents = True
    End Sub

    ''' <summary>
    ''' Arrow and page keys are turned into explicit grid actions and marked handled, so that the
    ''' grid's default key handling does not move a second time.
    ''' </summary>
    Private Sub TLANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles TLANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                TLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case Keys.Down
                TLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                e.Handled = True
            Case Keys.Right
                TLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextColumn, False, False)
                e.Handled = True
            Case Keys.Left
                ' Left first collapses an expanded active row. Only on a collapsed row does it
                ' move to the previous column.
                If TLANZ.ActiveRow IsNot Nothing AndAlso TLANZ.ActiveRow.Expanded = True Then
                    TLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                Else
                    TLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevColumn, False, False)
                End If
                e.Handled = True
            Case Keys.PageDown
                TLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRowPage, False, False)
                e.Handled = True
            Case Keys.PageUp
                TLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRowPage, False, False)
                e.Handled = True
            Case Keys.Enter
                ' Enter hands over the active row's OZ but is not marked handled. ProcessCmdKey
                ' only turns Enter into Tab for one specific LParam value.
                If TLANZ.ActiveRow IsNot Nothing Then L_UEB(iBSStr(TLANZ.ActiveRow.Cells("OZ").Value).Trim)
            ' End, Home and all other keys fall through to the grid's own handling.
            Case Keys.End
            Case Keys.Home
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Runs whenever TLANZ gets a new data source, from L_TL_EIN and from F3_Click. It puts all
    ''' columns into the single group T1, styles the five display columns, hides the rest, and then
    ''' lays the saved layout and the translation on top.
    ''' </summary>
    Private Sub TLANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles TLANZ.InitializeLayout
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Try
            'Spalten, ganz nach Geschmack
            band = e.Layout.Bands(0)
            ' One level and a fresh group list. This keeps rebinding from accumulating groups or
            ' group-by columns from an earlier layout.
            band.LevelCount = 1
            band.Groups.Clear()
            band.ClearGroupByColumns()
            band.GroupHeadersVisible = False
            'Startgruppe pflegen
            band.Groups.Add("T1")
            'Gruppenzeile verbergen
            e.Layout.GroupByBox.Hidden = True
            'Autofit Spalten
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            'Zeile immer voll belegen
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            'immer die ganze Zeile markieren
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            ' Row selectors show the row index, and at most one row can be selected at a time.
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Gray
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always
            '                        
            TLANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            TLANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
            'Header anpassen
            For Each col In band.Columns
                ' Every column is read-only and belongs to group T1, including the columns hidden
                ' below.
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                col.Group = band.Groups("T1")
                ' Keys are compared in lower case. OZ, BZ, ME, EK and ST are configured, and every
                ' other column (NUMMER, BEZ, KOS, STD, ALL, FIRMA, KATALOG and the rest from
                ' SELECT *) falls to Case Else and is hidden.
                Select Case col.Key.ToLower
                    Case "oz"
                        ' The OZ header shows the row count of dtKASTL as text, so 42 rows give
                        ' the caption "42". It reads the table field, not the bound view.
                        col.Header.Caption = dtKASTL.Rows.Count
                        '
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col.CellAppearance.BackColor = OZANZ_FARBE_H
                        ' Row filtering is offered only on the BZ and ME columns; OZ, EK and ST
                        ' have it switched off.
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        '
                    Case "bz"
                        '
                        col.Header.Caption = "Bezeichnung"
                        '
                        col.Width = 190
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col.CellAppearance.BackColor = OZANZ_FARBE_H
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        '
                        col.Level = 0
                        col.Level = 0
                        '
                    Case "me"
                        '
                        col.Header.Caption = "ME"
                        '
                        col.Width = 30
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col.CellAppearance.BackColor = OZANZ_FARBE_H
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        '
                        col.Level = 0
                        col.Level = 0
                        '
                    Case "ek"
                        '
                        col.Header.Caption = "Kosten €"
                        '
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col.CellAppearance.BackColor = OZANZ_FARBE_H
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        '
                        col.Level = 0
                        '
                    Case "st"
                        '
                        col.Header.Caption = "Stunden h"
                        '
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col.CellAppearance.BackColor = OZANZ_FARBE_H
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        '
                        col.Level = 0
                        '
                    Case Else
                        ' Hides every column that is not one of the five display columns.
                        col.Hidden = True
                End Select
            Next
            ' Visible order is OZ, BZ, ME, EK, ST, at positions 0 to 4. The Columns(...) lookups
            ' assume all five keys exist. A missing key lands in the Catch, which exits before the
            ' active-row colours, the saved layout and the translation are applied.
            Dim position As Integer = 0
            e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = position
            position += 1
            e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = position
            position += 1
            e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = position
            position += 1
            e.Layout.Bands(0).Columns("EK").Header.VisiblePosition = position
            position += 1
            e.Layout.Bands(0).Columns("ST").Header.VisiblePosition = position
            position += 1
        Catch ex As Exception
            Dim st As New StackTrace
            Dim obj As Fehlermeldung
            obj = New Fehlermeldung(st, Err.GetException())
            Exit Sub
        End Try

        Try
            ' The active-row colours are set on every band of the layout, not only on band 0.
            For Each band In TLANZ.DisplayLayout.Bands
                With band.Override
                    'Zeilenfarbe: Akt Zeile
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next
        Catch ex As Exception
            Dim st As New StackTrace
            Dim obj As Fehlermeldung
            obj = New Fehlermeldung(st, Err.GetException())
            Exit Sub
        End Try


        ' The stored layout is loaded only when layout management is enabled. It is applied after
        ' the defaults above, so it is laid over them.
        If TLANZ.iBSLayoutVerwalten Then
            TLANZ.iBSLayoutLaden()
        End If
        ' Translation runs last so that it also covers the captions set above. The status text
        ' cleared next is the one set by L_TL_EIN.
        iBSTranslate.iBSTranslateGrid(TLANZ)
        iBS_SetStatusText("")
        Refresh()  'Damit der Ausdruck weg ist

    End Sub

    ''' <summary>
    ''' Reached by the F2 key through ProcessDialogKey and by L_UEB when tsm_NFE is checked. The
    ''' form, its connections and its data stay alive while minimized.
    ''' </summary>
    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        'Als Verhalten soll die Sache nur minimieren, weil is so nützlicher ist
        WindowState = FormWindowState.Minimized
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        ' The button colour is changed, repainted and held for 100 ms so that the press is visible
        ' before the form closes.
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        'Voreinstellung für das "übergeordnete Form" (Minus eins, weil nichts übermittelt wird)
        DollarStatus = -1
        ' Settings are written before Close. KABLT215_FormClosed then calls L_SETZE_VG a second
        ' time.
        L_SETZE_VG()
        Me.Close()
        'Ergänzend neue Farbe setzen
        F7.BackColor = F7_FARBE_H

    End Sub

    ''' <summary>
    ''' Called only from KABLT215_Load. The order matters: the connections must be open before
    ''' L_HOLE_VG, and L_HOLE_VG must set uk_tl and the sort choice before L_TL_EIN reads KASTL.
    ''' </summary>
    Public Sub L_START()


        START_INI()
        L_SCHRIST()
        PALAB(CType(Me, Control))
        ' Set again here, so the option handlers stay suppressed while settings are restored. It
        ' is cleared at the end of this method.
        StartMerker = True

        ' If either connection fails, only DollarStatus is set to -999 and start-up continues. The
        ' later queries then fail inside their own Try blocks.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception

            DollarStatus = -999
        End Try

        '
        Text = Me_Text
        '
        'Statuszeile
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        AutoScaleMode = AutoScaleMode.Dpi

        ' Hides the progress bar and shows F2 until L_TL_EIN needs the bar.
        L_PB_ANZ("AUS", 0)
        L_HOLE_VG()
        '
        'F7 Ende
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        '
        SUEIN.Appearance.ForeColor = Color.Black
        SUEIN.Appearance.BackColor = HeaderFarbe
        SUEIN.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        ' Typed search text is converted to lower case before SUEIN_TextChanged sees it.
        SUEIN.CharacterCasing = CharacterCasing.Lower

        'Tooltip
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        'TL Explorer
        TLANZ.iBSFirma = AppVar.FIRMA
        TLANZ.iBSProgramm = Me.Name
        TLANZ.iBSBenutzer = AppVar.BENUTZER
        TLANZ.iBSLayoutName = "STANDARD"
        TLANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        TLANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        L_TL_EIN()

        ' From here on, menu handlers such as tsm_NORM_Click and tsm_SCHRIST_CheckedChanged act
        ' normally.
        StartMerker = False

    End Sub
    ''' <summary>
    ''' A global SCHRIST of "Bold" forces bold even when tsm_SCHRIST is unchecked. Otherwise a
    ''' checked tsm_SCHRIST gives bold, a SCHRIST of "Regular" gives regular, and any other value
    ''' leaves the fonts as they are. Only the form's direct controls get a new font; nested
    ''' controls inherit it unless they set their own.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            'Festlegung 8 + fett
            For Each ctl As Windows.Forms.Control In Me.Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        Else

            If tsm_SCHRIST.Checked = True Then
                'Festlegung 8 + fett
                For Each ctl As Windows.Forms.Control In Me.Controls
                    ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next
            Else

                If SCHRIST = "Regular" Then
                    'Festlegung 8 + regular
                    For Each ctl As Windows.Forms.Control In Me.Controls
                        ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    Next
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' HotKeys
    ''' </summary>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Control and End are matched but do nothing, so they reach the base handling at the end.
        If keyData = Keys.Control Then

        ElseIf keyData = Keys.F2 Then

            ' F2, F3 and F7/Escape are routed to the matching buttons through Focus and
            ' PerformClick, so keyboard and mouse run the same Click handler. Returning True stops
            ' any further processing of the key.
            F2.Focus()
            F2.PerformClick()
            Return True

        ElseIf keyData = Keys.F3 Then

            F3.Focus()
            'Suchleiste zuklappen, wenn es was gibt suchen
            F3.PerformClick()
            Return True

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then

            F7.Focus()
            F7.PerformClick()
            Return True

        ElseIf keyData = Keys.End Then

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean

        ' Enter becomes Tab only when the message's LParam equals this exact value. Every other
        ' Enter passes on, so TLANZ_KeyDown and SUEIN_KeyDown still see it.
        If keyData = Keys.Enter AndAlso CInt(msg.LParam) = 20080415 Then

            SendKeys.Send("{TAB}")
            Return True

        End If
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
    '
    Private Function InitPGM() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' A non-empty field is converted with CInt. An empty field, such as DBNull whose ToString is
    ''' empty, clears the combo to Nothing.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo)

        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If


    End Sub
    '
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)

        ' Empty and zero are treated alike, and both put 0 in the editor. For example, a field
        ' value of 0 and a DBNull field both end up as 0.
        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub
    '
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)

        ' Unlike the Double helper, empty or zero leaves the editor at Nothing instead of 0.
        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)

        ' Same rule as DB2UNEInteger, using CLng, so values beyond the Integer range are kept.
        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo,
                           ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        ' When the combo has no value, the field gets DBNull if ue_DBNull is True, otherwise the
        ' fallback ue_Wert.
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub
    '
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor,
                           ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        ' Zero counts as no value. An editor showing 0 with ue_DBNull False and ue_Wert 5 writes
        ' 5, and with ue_DBNull True it writes DBNull.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso
           CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub
    '
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor,
                           ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        ' The zero test uses CDbl, but the stored value uses CInt, which rounds half to even. For
        ' example, 2.5 is stored as 2 and 3.5 as 4.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso
           CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor,
                           ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        ' Here the zero test itself uses CLng. An editor value of 0.4 rounds to 0 and is treated
        ' as empty, so the fallback or DBNull is written.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso
           CLng(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    Private Sub KABLT215_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus

    End Sub

    Private Sub KABLT215_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave

    End Sub

    Private Sub KABLT215_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Translation runs after L_START, so it also covers the title set from Me_Text and the
        ' texts set during start-up.
        L_START()
        iBSTranslate.iBSTranslateControl(Me)

    End Sub

    Private Sub L_PB_ANZ( ByVal ART As String, ByVal V_MAX As Integer )

        ' "AUS" hides the progress bar and shows F2. Any other value shows the bar in F2's place,
        ' with Value reset to 0, Maximum set to V_MAX and a step of 1.
        If ART = "AUS" Then
            '
            'Anzeige abwählen
            UPB.Hide()
            F2.Show()
        Else
            'Anzeige aufwählen
            UPB.Value = 0
            UPB.Show()
            ' The bar takes F2's width and F2 is hidden, so the bar occupies that spot while rows
            ' are read.
            UPB.Width = F2.Width
            F2.Hide()
            '
            UPB.Maximum = V_MAX
            '
            If UPB_WiN = True Then
                ' UPB_WiN chooses between the themed fill and the fixed UPB_FARBE colours.
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1


        End If


    End Sub

    ''' <summary>
    ''' Reads or creates the KAVOR settings row and applies window state, size, position, sort order
    ''' and menu options. It then finds the user's catalog through KAUSER and KASKAT and stores its
    ''' UK_TL in uk_tl. If the catalog is unknown, it shows a message and closes the form through
    ''' F7.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            '
            'Hier wird der Datensatz 'Vorgaben [DB IBS\dbo.KAVOR] gelesen:
            'Felder und Inhalt in Drvor
            '...X_POS = StartPosition mit X_POS
            '...Y-POS = StartPosition mit Y_POS
            'Datensatzkriterien = 'Programmname, Benutzername'
            '
            cmd.Connection = cnnPGMKAIBS
            ' One settings row per form name and user. DRVOR holds the settings as key/value text
            ' read by GetItemID and written by PutItemID.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives the insert, update and delete commands from this select.
            ' Passing True makes it name the parameters after the columns.
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            '-
            '   nachlesen wohin mit dem Datenbestand
            '   Füllen der Kopfdaten
            '-
            Dim drvor As String = ""

            ' Fill runs a second time here, and its return value is the number of rows it loaded.
            ' A result of 0 means no settings row exists yet for this form and user.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                ' Defaults for a first start: X_POS 0, which means centred, a size of 700 by 700,
                ' and not maximized. The new row is inserted through the InsertCommand built
                ' above.
                Dim drkavor As DataRow = dtKAVOR.NewRow
                'komplette Drvor aufbereiten 
                PutItemID(drvor, "X_POS", "0")
                PutItemID(drvor, "Y_POS", "0")
                PutItemID(drvor, "ME_X", "700")
                PutItemID(drvor, "ME_Y", "700")
                PutItemID(drvor, "MERKER_MAX", "F")
                drkavor.Item("DRVOR") = drvor
                drkavor.Item("PROGRAMM") = Me.Name
                drkavor.Item("BENUTZER") = AppVar.BENUTZER
                'Rückübertragung der Werte aus der Datentabelle in die Datenbank
                dtKAVOR.Rows.Add(drkavor)
                daKAVOR.Update(dtKAVOR)

            Else

                ' An existing row supplies the stored DRVOR string.
                drvor = dtKAVOR.Rows.Item(0).Item("DRVOR")

            End If

            '
            'Formdaten schreiben
            'Bildschirm MAXIMIERT aufsetzen?
            StartMerker = True
            ' A stored "T" maximizes the form, and the size, position and screen checks below are
            ' skipped.
            If iBSStr(GetItemID(drvor, "MERKER_MAX")) = "T" Then
                '
                'Alle sofort positionieren
                WindowState = FormWindowState.Maximized
                '
            Else
                '
                Dim me_x As Integer = 700
                Dim me_y As Integer = 700

                '
                'Bildschirmgröße steuern
                '
                Try
                    ' Stored sizes under 200 fall back to 700, and any conversion error also gives
                    ' 700. For example, ME_X 150 and ME_Y 480 give a 700 by 480 window.
                    me_x = iBSInt(GetItemID(drvor, "ME_X"))
                    me_y = iBSInt(GetItemID(drvor, "ME_Y"))
                    If me_x < 200 Then me_x = 700
                    If me_y < 200 Then me_y = 700
                Catch ex As Exception
                    me_x = 700
                    me_y = 700
                End Try
                '
                'Bildschirmposition steuern
                '
                X_POS = iBSInt(GetItemID(drvor, "X_POS"))
                Y_POS = iBSInt(GetItemID(drvor, "Y_POS"))
                ' X_POS 0 centres the form and ignores Y_POS. The stored size is applied only in
                ' the SetDesktopBounds branch.
                If X_POS = 0 Then
                    StartPosition = FormStartPosition.CenterScreen
                Else
                    ' Sets position and size in one call, in desktop coordinates.
                    SetDesktopBounds(X_POS, Y_POS, me_x, me_y)
                End If
                '
                'Zuordnung der Bildschirme abarbeiten
                '
                Dim allScreens() As Screen = Screen.AllScreens
                Dim lauf As Boolean = False
                Dim retstring As String = ""

                ' Every entry of Screen.AllScreens is checked. The position counts as valid if
                ' X <= right edge and Y <= bottom edge of at least one screen. On a single
                ' 1920 x 1080 screen, X_POS 2500 fails and Y_POS 900 passes.
                For Each srcreen In allScreens

                    retstring = retstring & srcreen.DeviceName
                    Dim bs_width = srcreen.Bounds.Right
                    Dim bs_height = srcreen.Bounds.Bottom

                    If Not X_POS <= bs_width Then
                        Continue For
                    End If
                    If Not Y_POS <= bs_height Then
                        Continue For
                    End If

                    lauf = True
                    Exit For


                Next
                '
                If lauf = False Then

                    '
                    'Ungültige Window Koordinaten reparieren
                    'Beim Normieren wird der Datensatz DRVOR aktualisiert
                    StartMerker = False
                    ' tsm_NORM_Click returns while StartMerker is True, so the flag is cleared
                    ' only for this click and set again afterwards.
                    tsm_NORM.PerformClick()
                    StartMerker = True
                    '
                End If
            End If

            ' An empty SORT or "N" sorts by number. Any other value, such as the "B" written by
            ' L_SETZE_VG, sorts by name.
            If iBSStr(GetItemID(drvor, "SORT")) = "" Then
                'Wenn nicht definiert starten mit dem Sortierkriterium = Nummer
                tsm_SORT_NR.Checked = True
            Else
                If iBSStr(GetItemID(drvor, "SORT")) = "N" Then
                    tsm_SORT_NR.Checked = True
                Else
                    tsm_SORT_BEZ.Checked = True
                End If
            End If

            '
            'Programmoptionen setzen
            '

            '
            'Aufsetzen mit TL_Katalog
            If iBSStr(GetItemID(drvor, "tsm_AUF_TL")) = "T" Then
                ' A stored "T" for tsm_AUF_TL takes priority over tsm_AUF_SU. When neither is "T",
                ' both items keep their designer state.
                tsm_AUF_TL.Checked = True
                tsm_AUF_SU.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "tsm_AUF_SU")) = "T" Then
                    tsm_AUF_SU.Checked = True
                    tsm_AUF_TL.Checked = False
                End If
            End If
            ' L_SCHRIST is called directly because tsm_SCHRIST_CheckedChanged returns while
            ' StartMerker is True, and StartMerker was set to True above.
            If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "" Then
                'Nicht definiert, nicht ändern [Grundeinstellung]
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    'Wieder anders einstellen
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            ' A missing key leaves tooltips checked. L_START reads this state right after
            ' L_HOLE_VG returns.
            If iBSStr(GetItemID(drvor, "tsm_TT")) = "" Then
                'Nicht definiert, auf Checked setzen um die Grundeinstellung beizubehalten
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(drvor, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If
            ' With tsm_NFE checked, L_UEB minimizes the form after each hand-over.
            If iBSStr(GetItemID(drvor, "tsm_NFE")) = "" Then
                'Nicht definiert, aus
                tsm_NFE.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "tsm_NFE")) = "T" Then
                    tsm_NFE.Checked = True
                Else
                    tsm_NFE.Checked = False
                End If
            End If


            'Programmoptionen setzen - Ende
            '


        Catch ex As Exception
            '
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()

        End Try

        'Die Arbeit kann erst weitergehen,wenn der Dataadapter wieder zur Verfügung steht, einfach nochmal nutzen
        Dim cmdb As New OdbcCommand
        ' This block is reached even when the settings block failed, because that Catch swallows
        ' the error. A new command is used because the previous one was disposed in its Finally.
        Try

            'Hier wird der Datensatz 'Benutzer [DBKAINI\dbo.KAUSER]' gelesen
            'Satzkriterien 'Benutzer'
            '
            cmdb.Connection = cnnPGMKAIBS
            cmdb.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
            cmdb.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdb.CommandType = CommandType.Text
            daKAUSER.SelectCommand = cmdb
            ' Replaced by a new table, so a failed Fill leaves it empty rather than holding old
            ' rows.
            dtKAUSER = New DataTable
            dtKAUSER.Clear()
            daKAUSER.Fill(dtKAUSER)

        Catch ex As Exception

            '
            Dim st As New StackTrace
            Dim obj As Fehlermeldung
            obj = New Fehlermeldung(st, Err.GetException())

        Finally

            If Not cmdb Is Nothing Then cmdb.Dispose()

        End Try

        Dim katname As String = ""
        ' The catalog name comes from the first KAUSER row, trimmed. If there is no row or the
        ' value is blank, catalog "1" is used.
        If dtKAUSER IsNot Nothing AndAlso dtKAUSER.Rows.Count > 0 Then katname = iBSStr(dtKAUSER.Rows(0).Item("KATALOG")).Trim
        If katname = "" Then katname = "1"

        Dim cmdd As New OdbcCommand
        Try

            cmdd.Connection = cnnPGMKAIBS
            ' The catalog lookup uses KT_FIRMA, while the KASTL query in L_TL_EIN uses TL_FIRMA.
            cmdd.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
            cmdd.Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
            cmdd.Parameters.Add("NUMMER", OdbcType.Char).Value = katname
            cmdd.CommandType = CommandType.Text
            daKASKAT.SelectCommand = cmdd
            dtKASKAT = New DataTable
            dtKASKAT.Clear()
            daKASKAT.Fill(dtKASKAT)
            If dtKASKAT.Rows.Count = 0 Then
                ' Unknown catalog: after the message, F7 is clicked, and F7_Click saves the
                ' settings and closes the form. uk_tl keeps its earlier value, which is empty at
                ' start-up.
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Katalog '" & katname & "' ist im Benutzer nicht definiert!")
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
                F7.PerformClick()
                Exit Sub
            End If

            ' L_TL_EIN filters KASTL by this UK_TL value, not by the catalog name looked up here.
            uk_tl = iBSStr(dtKASKAT.Rows.Item(0).Item("UK_TL")).Trim

        Catch ex As Exception

            '
            Dim st As New StackTrace
            Dim obj As Fehlermeldung
            obj = New Fehlermeldung(st, Err.GetException())

        Finally

            If Not cmdd Is Nothing Then cmdd.Dispose()

        End Try


    End Sub
    ''' <summary>
    ''' Writes the current window and option state into the DRVOR string of the KAVOR row for this
    ''' form and user. It re-runs its own select first, so it does not depend on what tsm_INFO_Click
    ''' left in dtKAVOR. If no row exists, Rows.Item(0) throws and the Catch shows an error message.
    ''' </summary>
    Private Sub L_SETZE_VG()

        'Sammeln der Einstellungen
        'X_POS = Left, Y_POS = Top

        '
        'Hier wird der Datensatz "Vorgaben" gesichert:
        'Datensatzkriterien = "Programmname, Benutzername"
        '
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            '
            Dim drvor As String = ""
            ' Starts from the stored DRVOR string rather than an empty one, and updates it key by
            ' key.
            drvor = dtKAVOR.Rows.Item(0).Item("DRVOR")

            Dim drkavor As DataRow
            drkavor = dtKAVOR.Rows.Item(0)

            'Zuerst die Standardwerte setzen
            If WindowState = FormWindowState.Maximized Then
                'Maximiert ist bei der Positionsberechnung ausschlaggebend
                PutItemID(drvor, "MERKER_MAX", "T")
            Else
                PutItemID(drvor, "MERKER_MAX", "F")
            End If
            ' The position is stored only in the Normal state. After closing while maximized or
            ' minimized, the last normal position stays stored; a minimized form reports a
            ' position far off-screen.
            If WindowState = FormWindowState.Normal Then
                '
                'Nur in dieser Einstellung Position setzen
                '
                PutItemID(drvor, "X_POS", CStr(Me.Location.X))
                PutItemID(drvor, "Y_POS", CStr(Me.Location.Y))

            End If

            'Größe immer
            PutItemID(drvor, "ME_X", CStr(Me.Width))
            ' The size is stored in every window state. On the next start, L_HOLE_VG raises any
            ' stored value under 200 to 700.
            PutItemID(drvor, "ME_Y", CStr(Me.Height))

            ' "N" means sort by number and "B" by name, as read back in L_HOLE_VG.
            If tsm_SORT_NR.Checked = True Then
                PutItemID(drvor, "SORT", "N")
            Else
                PutItemID(drvor, "SORT", "B")
            End If

            ' The AUF keys are written only for a checked item, so with both items unchecked the
            ' stored pair stays unchanged. If both are checked, tsm_AUF_SU is written last and
            ' wins.
            If tsm_AUF_TL.Checked = True Then
                PutItemID(drvor, "tsm_AUF_TL", "T")
                PutItemID(drvor, "tsm_AUF_SU", "F")
            End If
            If tsm_AUF_SU.Checked = True Then
                PutItemID(drvor, "tsm_AUF_SU", "T")
                PutItemID(drvor, "tsm_AUF_TL", "F")
            End If
            If tsm_SCHRIST.Checked = True Then
                PutItemID(drvor, "tsm_SCHRIST", "T")
            Else
                PutItemID(drvor, "tsm_SCHRIST", "F")
            End If
            If tsm_TT.Checked = True Then
                PutItemID(drvor, "tsm_TT", "T")
            Else
                PutItemID(drvor, "tsm_TT", "F")
            End If
            If tsm_NFE.Checked = True Then
                PutItemID(drvor, "tsm_NFE", "T")
            Else
                PutItemID(drvor, "tsm_NFE", "F")
            End If

            ' PROGRAMM and BENUTZER are set to the same values used in the WHERE clause, so the
            ' row keeps matching that select.
            drkavor.Item("DRVOR") = drvor
            drkavor.Item("PROGRAMM") = Me.Name
            drkavor.Item("BENUTZER") = AppVar.BENUTZER

            ' The modified row goes through the UpdateCommand built above.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception

            ' A failed save only shows this message; the settings are not retried.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der KABLT215")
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
        Finally

            If Not cmd Is Nothing Then cmd.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' Settings are saved before the two connections are closed, because L_SETZE_VG still queries
    ''' through cnnPGMKAIBS.
    ''' </summary>
    Private Sub KABLT215_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        'Ergänzend neue Farbe setzen
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        L_SETZE_VG()
        Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub

    Private Sub KABLT215_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABLT215_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
    End Sub

    ''' <summary>
    ''' Initial focus follows the tsm_AUF options: the search box, or the grid with its first row
    ''' active. With neither checked, focus is left alone. With both checked, the grid runs last and
    ''' ends up with focus.
    ''' </summary>
    Private Sub KABLT215_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If tsm_AUF_SU.Checked Then
            iBS_SetStatusText("Suchbegriff eingeben...")
            Refresh()
            SUEIN.Focus()
        End If
        If tsm_AUF_TL.Checked Then
            iBS_SetStatusText("Teilleistung wählen...")
            Refresh()
            TLANZ.Focus()
            If TLANZ.Rows.Count > 0 Then TLANZ.Rows(0).Activated = True
        End If

    End Sub

    Private Sub KABLT215_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        ' The first paint clears the start-up flag, in case L_START did not reach its last line.
        If StartMerker Then
            StartMerker = False
        End If

    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        ' Starts the executable by name, so it is resolved through the system search path.
        Process.Start("calc.exe")
    End Sub
    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    Private Sub tsmFernwartung_Click(sender As Object, e As EventArgs) Handles tsmFernwartung.Click
        ' Forwards to tsm_FAVI so that both menu entries run the same handler.
        tsm_FAVI.PerformClick()

    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        ' Close raises KABLT215_FormClosed, which saves the settings.
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click

        RECHNER()


    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click

        HardCopy(CType(Me, Form))

    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        ' Forwards to tsm_NORM so that both entries share one handler.
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the window to 700 by 700 at desktop 0,0 in the Normal state and saves it. The stored
    ''' X_POS of 0 makes the next start centre the form. Does nothing during start-up.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        'nicht beim Programmstart
        If StartMerker = True Then Exit Sub

        '

        X_POS = 0
        Y_POS = 0
        Width = 700
        Height = 700
        WindowState = Windows.Forms.FormWindowState.Normal
        SetDesktopBounds(X_POS, Y_POS, Width, Height)
        'Kavor Positionen zurückgeben
        L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' Reopening the Options drop-down keeps the menu open after the click. The new state is saved
    ''' immediately.
    ''' </summary>
    Private Sub tsm_NFE_Click(sender As Object, e As EventArgs) Handles tsm_NFE.Click
        'Nach der Auswahl das Form minimieren
        tsm_OPTIONEN.ShowDropDown()
        L_SETZE_VG()
    End Sub

    Private Sub tsm_SCHRIST_Click(sender As Object, e As EventArgs) Handles tsm_SCHRIST.Click
        ' The font change itself happens in tsm_SCHRIST_CheckedChanged; this handler only reopens
        ' the menu. The setting is saved by a later L_SETZE_VG call.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        ' Tooltips follow the check state at once, but the choice is saved only by a later
        ' L_SETZE_VG call.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reads the KAVOR row with PROGRAMM "GLOBAL" and BENUTZER "ALLE", takes its INFO key and
    ''' builds PROGRAMM_INFO before showing an ANZINFO window. This leaves dtKAVOR holding that
    ''' global row.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmdc As New OdbcCommand
        cmdc.Parameters.Clear()
        Try

            cmdc.Connection = cnnPGMKAIBS
            cmdc.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdc.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdc.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmdc.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdc
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            '
            Dim drvor As String = ""

            ' Without the global row, a warning is shown and the method returns before any ANZINFO
            ' window opens.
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
            drvor = dtKAVOR.Rows.Item(0).Item("DRVOR")

            ' The list's name is appended as a subfolder. For example, an INFO value of "Info"
            ' gives "Info\Liste der Stammteilleistungen".
            PROGRAMM_INFO = iBSStr(GetItemID(drvor, "INFO")).Trim
            PROGRAMM_INFO = PROGRAMM_INFO & "\Liste der Stammteilleistungen"

        Catch ex As Exception

            '
        Finally
            If Not cmdc Is Nothing Then cmdc.Dispose()

        End Try

        ' The window is opened even when reading the settings failed, since that Catch is empty.
        ' PROGRAMM_INFO then keeps its earlier value.
        Dim anz As New ANZINFO
        ' As an owned form, ANZINFO stays in front of this form and is closed together with it.
        AddOwnedForm(anz)
        anz.ShowInTaskbar = True
        anz.Text = Text
        Try
            anz.Show()
            anz.Activate()
        Catch ex As Exception

            Dim st As New StackTrace
            Dim obj As Fehlermeldung
            obj = New Fehlermeldung(st, Err.GetException())
        Finally

        End Try


    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub
    ''' <summary>
    ''' Skipped during start-up, where L_HOLE_VG calls L_SCHRIST itself. Afterwards every change of
    ''' the check re-applies the fonts.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then Exit Sub
        L_SCHRIST()

        tsm_OPTIONEN.ShowDropDown()

    End Sub


    Private Sub tsb_EXPAND_Click(sender As Object, e As EventArgs) Handles tsb_EXPAND.Click

        ' The unchecked state expands all rows and the checked state collapses them. The
        ' CheckState is flipped to match.
        If tsb_EXPAND.CheckState = CheckState.Unchecked Then
            TLANZ.Rows.ExpandAll(True)
            tsb_EXPAND.CheckState = Windows.Forms.CheckState.Checked

            ' The image is changed twice with 100 ms pauses and a repaint each time, as a short
            ' visual cue. It ends on up_16 after expanding and down_16 after collapsing.
            System.Threading.Thread.Sleep(100)
            '
            tsb_EXPAND.Image = My.Resources.back_16
            Refresh()

            System.Threading.Thread.Sleep(100)
            '
            'Button rückfärben

            tsb_EXPAND.Image = My.Resources.up_16

            Refresh()

        Else
            TLANZ.Rows.CollapseAll(True)
            tsb_EXPAND.CheckState = Windows.Forms.CheckState.Unchecked

            System.Threading.Thread.Sleep(100)
            '
            tsb_EXPAND.Image = My.Resources.back_16

            Refresh()

            System.Threading.Thread.Sleep(100)
            '
            tsb_EXPAND.Image = My.Resources.down_16

            Refresh()

        End If


    End Sub

    Private Sub tsm_SORT_NR_Click(sender As Object, e As EventArgs) Handles tsm_SORT_NR.Click

        ' If the click left this item unchecked, it is simply checked again and nothing reloads.
        ' Otherwise the name-sort item is unchecked and L_TL_EIN reloads the list with ORDER BY
        ' NUMMER. The choice is saved only by a later L_SETZE_VG call.
        If tsm_SORT_NR.Checked = False Then
            tsm_SORT_NR.Checked = True
        Else
            tsm_SORT_BEZ.Checked = False
            L_TL_EIN()
        End If


    End Sub

    Private Sub tsm_SORT_BEZ_Click(sender As Object, e As EventArgs) Handles tsm_SORT_BEZ.Click

        ' Mirror of tsm_SORT_NR_Click: re-check on an uncheck, otherwise clear the number sort and
        ' reload ordered by BEZ.
        If tsm_SORT_BEZ.Checked = False Then
            tsm_SORT_BEZ.Checked = True
        Else
            tsm_SORT_NR.Checked = False
            L_TL_EIN()
        End If

    End Sub

    Private Sub tsm_AUF_TL_Click(sender As Object, e As EventArgs) Handles tsm_AUF_TL.Click
        ' Keeps the two start-focus options exclusive when one is checked. Unchecking it can leave
        ' both unchecked. The state is saved right away.
        If (tsm_AUF_TL.Checked = True) Then
            tsm_AUF_SU.Checked = False
        End If
        tsm_AUF.ShowDropDown()
        L_SETZE_VG()
    End Sub

    Private Sub tsm_AUF_SU_Click(sender As Object, e As EventArgs) Handles tsm_AUF_SU.Click
        ' Mirror of tsm_AUF_TL_Click for the search-box option.
        If (tsm_AUF_SU.Checked = True) Then
            tsm_AUF_TL.Checked = False
        End If
        tsm_AUF.ShowDropDown()
        L_SETZE_VG()
    End Sub
#Region "==== SUEIN ===="
    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter
        ' A help text for the search box, shown in the status bar each time it gets focus.
        iBS_SetStatusText("Suchbegriff 'Buchstabenweise' eingeben, dann mit 'Enter' oder den 'Pfeiltasten' oder 'Strg+M' in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...")
        Refresh()
    End Sub
    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged

        ' The text is trimmed, so leading spaces do not hide a "#". It is already lower case
        ' because of SUEIN's CharacterCasing.
        Dim Suchbegriff As String = iBSStr(SUEIN.Value).Trim
        '
        Dim BestimmtPos As Boolean = True
        If Suchbegriff = "" Then Exit Sub

        ' A leading "#" is stripped and BestimmtPos is set to True. For example, "#ab" is searched
        ' as "ab" with True, and "ab" as "ab" with False. An empty box or a lone "#" returns
        ' without calling SUCHEN, so the current view is left as it is.
        If Suchbegriff.Substring(0, 1) = "#" Then
            Dim laenge As Integer = Suchbegriff.Length
            If laenge = 1 Then
                Exit Sub
            Else
                BestimmtPos = True
                Suchbegriff = Suchbegriff.Substring(1, laenge - 1)
            End If
        Else
            BestimmtPos = False

        End If
        SUCHEN(dvKASTL, Suchbegriff, BestimmtPos)

    End Sub


    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown

        ' Up, Down and Enter only move focus to the grid, which then handles the movement. Other
        ' keys stay in the box. Ignored during start-up.
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Up
                'Das Scrollen übernimmt der Grid
                TLANZ.Focus()
            Case Keys.Down
                'Das Scrollen übernimmt der Grid
                TLANZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Enter
                TLANZ.Focus()
            Case Keys.End
            Case Keys.Home
            Case Else
        End Select


    End Sub


    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave
    End Sub
#End Region
    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click

        ' Rebuilds an unfiltered view over the table kept in orKASTL and clears the search box.
        ' Clearing SUEIN raises TextChanged, which returns at once for empty text.
        dtKASTL = orKASTL
        dvKASTL = New DataView(dtKASTL)
        dvKASTL.RowFilter = ""      'Anzeigen ohne Einschränkung
        SUEIN.Value = ""

        ' Focus follows the same tsm_AUF options as KABLT215_Shown.
        If tsm_AUF_TL.Checked Then
            TLANZ.Focus()
            If TLANZ.Rows.Count > 0 Then TLANZ.Rows(0).Activated = True

        End If


        If tsm_AUF_SU.Checked Then
            SUEIN.Focus()

        End If

        ' Setting the data source to Nothing and then back forces TLANZ to rebind, which runs
        ' TLANZ_InitializeLayout again.
        TLANZ.DataSource = Nothing
        TLANZ.DataSource = dvKASTL

    End Sub


    Private Sub tsm_FINDEN_Click(sender As Object, e As EventArgs) Handles tsm_FINDEN.Click
        ' Resets the search through F3 and puts the cursor into the empty search box.
        F3.PerformClick()
        SUEIN.Value = ""
        SUEIN.Focus()
    End Sub

    Private Sub tsm_MAANZ_Click(sender As Object, e As EventArgs) Handles tsm_MAANZ.Click
        ' Moves focus to the grid without changing its rows.
        TLANZ.Focus()
    End Sub

    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        ' On hover, the button gets the FTAbs colour, a bold FTAfx font at size 8, and the focus;
        ' MouseLeave restores FTAbi and FTAf0.
        F2.ForeColor = FTAbs
        F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()

    End Sub

    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub

    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        ' Same hover styling as F2, restored by F3_MouseLeave.
        F3.ForeColor = FTAbs
        F3.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F3.Focus()


    End Sub

    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        ' Same hover styling as F2, restored by F7_MouseLeave.
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

End Class
