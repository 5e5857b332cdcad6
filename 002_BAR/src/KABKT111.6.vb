' Sets up the account-type grid KTANZ, loads payment terms into ZBANZ and bank connections into
' BAANZ, and lets the user pick a payment term from ZBANZ. L_HOLE_ZB runs in two steps: it reads
' the company's parameter record from FISTAMM to choose between the company's own payment terms
' and a shared group held under firm 0, then queries GLZB and binds the result to ZBANZ. Binding a
' table to a grid raises that grid's InitializeLayout handler, which sets captions, widths,
' colours and column order and hides every column not listed. A key press or mouse click on ZBANZ
' then writes the chosen term number into ZB or ZB_SR, depending on AKT_FELD. The loaders share
' the connection cnnPGMDBIBS and the form-level adapters and tables, and report errors through
' Fehlermeldung before leaving the method.
Imports Infragistics.Documents
Imports Infragistics.Win
Imports GL

Partial Friend Class KABKT111

    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hier Tabellen deklarieren

#Region "Kontoarten"

#Region "Events"

#Region "Form Events"

#End Region

#Region "Kontoarten Events"

    ''' <summary>
    ''' Runs when KTANZ gets its layout. It applies colours, single-row selection, a font size taken
    ''' from the menu and a two-column view. The stored user layout and the translation come last,
    ''' and the grid is shown only after that.
    ''' </summary>
    Private Sub KTANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KTANZ.InitializeLayout
        'Farben setzen
        If ZEBRA_EIN = True Then
            ' In zebra mode the helper takes the V1/H1 and V3/H3 colour pairs, while ZBANZ uses
            ' V2/H2. Without zebra mode the grid instead gets solid cell and row borders, and each
            ' visible column sets its own OZANZ colours below.
            iBSuGrid_InitFarben(KTANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            KTANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            KTANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            KTANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        Try
            ' Band 0 gets a single group "T1" with one level and a hidden group header. Every
            ' column is put into T1 further down, so all visible columns sit in one row under
            ' plain column headers.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns 'Spalten so verteilen, dass die breite des Grids ausgenutzt wird.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True 'Immer leere Zeile anzeigen
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True 'Zeilenselektoren
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex 'Zeilenselektoren Nummerierung
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default 'Zeilenselect.Überschrift
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32 'Zeilenselektoren Überschrift
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver 'Zeilenselektoren Farbe
            'mehrfachselekt.
            e.Layout.Override.MaxSelectedRows = 1 'Nur 1 Zeile selektieren
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
            KTANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            KTANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            ' The font size comes from the first checked item in the order tsm_09, tsm_10, tsm_11,
            ' tsm_12. If none is checked the size is 8 pt. For example, with tsm_10 and tsm_12
            ' both checked the size is 10, because the ElseIf chain stops at tsm_10.
            KTANZ.DisplayLayout.Override.DefaultRowHeight = paanz_zh
            If tsm_09.Checked = True Then
                KTANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                KTANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                KTANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                KTANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                KTANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If
            'Spalten
            For Each c As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                ' Every cell is disabled, so the grid is display-only. Column keys are compared in
                ' lower case, so "NUMMER" and "Nummer" both match. Any other column is hidden and
                ' also removed from the column chooser.
                c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                c.Group = e.Layout.Bands(0).Groups.Item("T1")
                Select Case c.Key.ToLower
                    Case "nummer"
                        ' The caption shows the row count of dtKABPOA at the moment the layout is
                        ' built. With 12 rows it reads "Nr. [12]".
                        c.Header.Caption = "Nr. [" & dtKABPOA.Rows.Count & "]"
                        c.Width = 50
                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                    Case "bez"
                        c.Header.Caption = "Bezeichnung"
                        c.Width = 200
                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                    Case Else
                        c.Hidden = True
                        c.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next
            'Spaltenpositionen setzen:
            Dim posi As Integer = 0
            'Startwert
            'Spaltenpositionen von links beginnen
            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = posi
            posi = posi + 1
            ' Columns are addressed by key here. A missing NUMMER or BEZ column throws, and the
            ' Catch below then leaves the handler before the active-row colours, the layout
            ' loading and Show run.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = posi
            posi = posi + 1

        Catch ex As Exception
            ' The error is passed with the current stack trace and no extra text. Exit Sub skips
            ' everything after this Try, including KTANZ.Show.
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "") 'Exception und StackTrace werden weitergegeben, False = kein eigener Text wird hinzugefügt
            'Fehlermeldung MsgBox im Fehlermeldungsformat mit VB-Fehlermeldung und Prozedurpfad
            Exit Sub
        End Try
        'Akt. Zeile einfärben
        If ZEBRA_EIN = True Then
            ' Only in zebra mode is the active row coloured with AKT_ZEILE_V/H, and this is done
            ' for every band of the grid.
            Try
                For Each bd As Infragistics.Win.UltraWinGrid.UltraGridBand In KTANZ.DisplayLayout.Bands
                    With bd.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "") 'Exception und StackTrace werden weitergegeben, False = kein eigener Text wird hinzugefügt
                'Fehlermeldung MsgBox im Fehlermeldungsformat mit VB-Fehlermeldung und Prozedurpfad
                Exit Sub
            End Try
        End If
        'Hole akt. Spaltenlayout
        If KTANZ.iBSLayoutVerwalten = True Then KTANZ.iBSLayoutLaden()
        'Grid Übersetzen
        iBSTranslateGrid(KTANZ)
        ' The saved layout is loaded after the settings above and the grid is translated after
        ' that, so whatever those calls apply takes precedence over the widths and positions set
        ' in code.
        KTANZ.Show()
    End Sub

    ''' <summary>
    ''' Fills ZBANZ with payment terms. The grid is unbound first, so it shows nothing if a later
    ''' step fails or finds no data.
    ''' </summary>
    Private Sub L_HOLE_ZB()

        ZBANZ.DataSource = Nothing

        ' The defaults are the firm in ZB_FIRMA and the group "GLOBAL". They change only when the
        ' parameter record says GLOBAL = "T" and ZB = "G".
        Dim UmsBesteuert As Boolean = False
        Dim akt_zb As String = ""

        Dim SuchFirma As Integer = ZB_FIRMA
        Dim ZB_GRP As String = "GLOBAL"

        'Holle Pos-Paramter, um zu wissen, ob zu Gruppe, Firma, Global gesucht werden sollte...
        Dim iBSc3 As New Odbc.OdbcCommand
        ' Any exception in this parameter lookup is caught without a message, and the GLZB query
        ' below then runs with the defaults.
        Try
            'Parameter löschen, da sonst bei erneutem Aufruf der Funktion weitere Parameter hinzugefügt werden.
            iBSc3.Parameters.Clear()

            iBSc3.Connection = cnnPGMDBIBS
            ' ODBC binds the ? placeholders by position, so the four Add calls must stay in the
            ' order FIRMA, IDENT, SO_NR, BENUTZER.
            iBSc3.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
            iBSc3.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = SuchFirma
            iBSc3.Parameters.Add("IDENT", Odbc.OdbcType.Char).Value = "PARA"
            iBSc3.Parameters.Add("SO_NR", Odbc.OdbcType.Char).Value = "FIGLOBAL"
            iBSc3.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "*"

            iBSc3.CommandType = CommandType.Text
            daFISTAMM.SelectCommand = iBSc3
            dtFISTAMM = New DataTable
            daFISTAMM.Fill(dtFISTAMM)

            ' If no parameter record is found, the defaults are kept. Otherwise the first row's
            ' DATEN string is read through GetItemID under the keys GLOBAL, ZB and SL_UST_GRP. The
            ' values are trimmed, so " T " also counts as "T".
            If dtFISTAMM.Rows.Count > 0 Then
                Dim Daten As String = dtFISTAMM.Rows(0)("DATEN")
                If iBSStr(GetItemID(Daten, "GLOBAL")).Trim = "T" Then
                    UmsBesteuert = True
                Else
                    UmsBesteuert = False
                End If
                akt_zb = iBSStr(GetItemID(Daten, "ZB")).Trim

                'Holle Parameter, damit die richtigen ZB´s angezeigt werden. Wenn sie global sind müssen sie geholt werden
                If UmsBesteuert = True And akt_zb = "G" Then
                    ZB_GRP = iBSStr(GetItemID(Daten, "SL_UST_GRP")).Trim
                    SuchFirma = 0
                End If
            End If

        Catch ex As Exception
        Finally
            ' The command is disposed in Finally, so this also happens after an exception.
            If iBSc3 IsNot Nothing Then iBSc3.Dispose()
        End Try

        Dim iBSc As New Odbc.OdbcCommand
        Try
            'Parameter löschen, da sonst bei erneutem Aufruf der Funktion weitere Parameter hinzugefügt werden.
            iBSc.Parameters.Clear()

            iBSc.Connection = cnnPGMDBIBS
            ' The result is sorted by ZB, so the grid lists the terms in number order.
            iBSc.CommandText = "SELECT * FROM GLZB WHERE FIRMA = ? AND GRP = ? ORDER BY ZB"
            iBSc.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = SuchFirma
            iBSc.Parameters.Add("GRP", Odbc.OdbcType.Char).Value = ZB_GRP
            iBSc.CommandType = CommandType.Text
            daGLZB.SelectCommand = iBSc
            dtGLZB = New DataTable
            daGLZB.Fill(dtGLZB)
            If dtGLZB.Rows.Count = 0 Then
                'Wenn auch keine globalen ZB gefunden, dann Meldung ausgeben.
                If dtGLZB.Rows.Count = 0 Then
                    ' When no terms are found, a one-button warning is built. T0 holds the text
                    ' with the firm searched, which reads '0' when the shared group was used.
                    ' T1–T5 and B1–B5 are blanked, B0 is "OK" and BI is "W". DollarStatus is set
                    ' to 0 before ASK is called.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Zahlungsbedingungen in der [ZB]-Firma: '" & SuchFirma & "'gefunden!")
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
                    PutItemID(ASKText, "BI", "W") 'Icon für ASK (I=Info,W=Warnung,F=Fehler,Q=Frage
                    DollarStatus = 0
                    ASK()
                    ' After the message the grid is hidden and the method ends. The binding and
                    ' Show below do not run, but Finally still disposes the command.
                    ZBANZ.Hide()
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "") 'Exception und StackTrace werden weitergegeben, False = kein eigener Text wird hinzugefügt
            'Fehlermeldung MsgBox im Fehlermeldungsformat mit VB-Fehlermeldung und Prozedurpfad
            Exit Sub
        Finally
            ' In VB, Finally also runs when the Try or Catch block leaves through Exit Sub.
            If iBSc IsNot Nothing Then iBSc.Dispose()
        End Try

        Try
            ' Binding the table raises ZBANZ_InitializeLayout, which sets up the columns. Show
            ' comes only after that, once the layout handler has run.
            ZBANZ.DataSource = dtGLZB
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "") 'Exception und StackTrace werden weitergegeben, False = kein eigener Text wird hinzugefügt
            'Fehlermeldung MsgBox im Fehlermeldungsformat mit VB-Fehlermeldung und Prozedurpfad
            Exit Sub
        Finally
        End Try

        ZBANZ.Show()

    End Sub

    ''' <summary>
    ''' Moves through ZBANZ with the keyboard and takes over the chosen term on Enter. While
    ''' StartMerker is True all keys are ignored. Setting e.Handled keeps the grid from also running
    ''' its own handling for these keys.
    ''' </summary>
    Private Sub ZBANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZBANZ.KeyDown
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            ' The numbers are Windows virtual-key codes: 38 Up, 40 Down, 39 Right, 37 Left, 34
            ' Page Down, 33 Page Up, 36 Home, 35 End and 13 Enter.
            Case 38
                ZBANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case 40
                ZBANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, False, False)
                e.Handled = True
            Case 39
                ZBANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CellRight, False, False)
                e.Handled = True
            Case 37
                ZBANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CellLeft, False, False)
                e.Handled = True
            Case 34
                ZBANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDown, False, False)
                e.Handled = True
            Case 33
                ZBANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUp, False, False)
                e.Handled = True
            Case 36 'Pos1
                ZBANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstColInBand, False, False)
                e.Handled = True
            Case 35 'Ende
                ZBANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastColInBand, False, False)
                e.Handled = True
            Case 13 'Enter
                If ZBANZ.ActiveRow IsNot Nothing Then
                    ' The ZB cell of the active row goes through iBSInt and is written into ZB_SR
                    ' when AKT_FELD is "ZB_SR", and into ZB otherwise.
                    If AKT_FELD = "ZB_SR" Then
                        ZB_SR.Value = iBSInt(ZBANZ.ActiveRow.Cells("ZB").Value)
                    Else
                        ZB.Value = iBSInt(ZBANZ.ActiveRow.Cells("ZB").Value)
                    End If
                End If

                e.Handled = True
                ' Focus moves to ZB after Enter, even when there was no active row or the value
                ' went to ZB_SR.
                ZB.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Takes over the chosen term like Enter does, but leaves focus where it is. When no row is
    ''' active nothing changes.
    ''' </summary>
    Private Sub ZBANZ_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ZBANZ.MouseClick
        If ZBANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If
        If AKT_FELD = "ZB_SR" Then
            ZB_SR.Value = iBSInt(ZBANZ.ActiveRow.Cells("ZB").Value)
        Else
            ZB.Value = iBSInt(ZBANZ.ActiveRow.Cells("ZB").Value)
        End If


    End Sub

    ''' <summary>
    ''' Built the same way as the KTANZ layout, with these differences: the V2/H2 zebra colours, no
    ''' row height or font size setting, three visible columns (ZB, BEZ, ZUTEXT) and no Show call.
    ''' L_HOLE_ZB shows the grid after binding it.
    ''' </summary>
    Private Sub ZBANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ZBANZ.InitializeLayout
        'Farben setzen
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(ZBANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            ZBANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            ZBANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            ZBANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        Try
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns 'Spalten so verteilen, dass die breite des Grids ausgenutzt wird.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True 'Immer leere Zeile anzeigen
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True 'Zeilenselektoren
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex 'Zeilenselektoren Nummerierung
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default 'Zeilenselect.Überschrift
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32 'Zeilenselektoren Überschrift
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver 'Zeilenselektoren Farbe
            'mehrfachselekt.
            e.Layout.Override.MaxSelectedRows = 1 'Nur 1 Zeile selektieren
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
            ZBANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            ZBANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            'Spalten
            For Each c As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                c.Group = e.Layout.Bands(0).Groups.Item("T1")
                ' Example: a column keyed "ZUTEXT" matches "zutext" and stays visible. A column
                ' such as "GRP" or "FIRMA" falls to Case Else and is hidden.
                Select Case c.Key.ToLower
                    Case "zb"
                        c.Header.Caption = "Nr"
                        c.Width = 50
                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                    Case "bez"
                        c.Header.Caption = "Bezeichnung"
                        c.Width = 200
                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                    Case "zutext"
                        c.Header.Caption = "Zusatztext"
                        c.Width = 200
                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                    Case Else
                        c.Hidden = True
                        c.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next
            'Spaltenpositionen setzen:
            Dim posi As Integer = 0
            'Startwert
            'Spaltenpositionen von links beginnen
            e.Layout.Bands(0).Columns("ZB").Header.VisiblePosition = posi
            posi = posi + 1
            ' The positions place ZB at 0, BEZ at 1 and ZUTEXT at 2, counted from the left. If any
            ' of these keys is missing, the lookup throws and the Catch below ends the handler.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = posi
            posi = posi + 1
            e.Layout.Bands(0).Columns("ZUTEXT").Header.VisiblePosition = posi
            posi = posi + 1


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "") 'Exception und StackTrace werden weitergegeben, False = kein eigener Text wird hinzugefügt
            'Fehlermeldung MsgBox im Fehlermeldungsformat mit VB-Fehlermeldung und Prozedurpfad
            Exit Sub
        End Try
        'Akt. Zeile einfärben
        If ZEBRA_EIN = True Then
            ' As in KTANZ, the active-row colours are set only in zebra mode and for every band.
            Try
                For Each bd As Infragistics.Win.UltraWinGrid.UltraGridBand In ZBANZ.DisplayLayout.Bands
                    With bd.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "") 'Exception und StackTrace werden weitergegeben, False = kein eigener Text wird hinzugefügt
                'Fehlermeldung MsgBox im Fehlermeldungsformat mit VB-Fehlermeldung und Prozedurpfad
                Exit Sub
            End Try
        End If
        'Hole akt. Spaltenlayout
        If ZBANZ.iBSLayoutVerwalten = True Then ZBANZ.iBSLayoutLaden()
        'Grid Übersetzen
        iBSTranslateGrid(ZBANZ)
    End Sub

#End Region

#Region "Bankanbindung Events"

    ''' <summary>
    ''' Loads the bank connections of firm PR_FIRMA from FIBANK, sorted by BANKNR, and binds them to
    ''' BAANZ. Unlike L_HOLE_ZB, this method neither shows nor hides the grid.
    ''' </summary>
    Private Sub L_HOLE_BA()
        BAANZ.DataSource = Nothing
        Dim iBSc As New Odbc.OdbcCommand
        Try
            'Parameter löschen, da sonst bei erneutem Aufruf der Funktion weitere Parameter hinzugefügt werden.
            iBSc.Parameters.Clear()

            iBSc.Connection = cnnPGMDBIBS
            iBSc.CommandText = "SELECT * FROM FIBANK WHERE FIRMA = ? ORDER BY BANKNR"
            iBSc.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            iBSc.CommandType = CommandType.Text
            daFIBANK.SelectCommand = iBSc
            dtFIBANK = New DataTable
            daFIBANK.Fill(dtFIBANK)
            ' When there are no rows the method leaves after Finally has disposed the command.
            ' BAANZ then stays unbound and no message is shown.
            If dtFIBANK.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "") 'Exception und StackTrace werden weitergegeben, False = kein eigener Text wird hinzugefügt
            'Fehlermeldung MsgBox im Fehlermeldungsformat mit VB-Fehlermeldung und Prozedurpfad
            Exit Sub
        Finally
            If iBSc IsNot Nothing Then iBSc.Dispose()
        End Try

        Try
            ' Binding raises BAANZ's InitializeLayout event. An error there is reported, and BAANZ
            ' is left as the binding attempt left it.
            BAANZ.DataSource = dtFIBANK
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "") 'Exception und StackTrace werden weitergegeben, False = kein eigener Text wird hinzugefügt
            'Fehlermeldung MsgBox im Fehlermeldungsformat mit VB-Fehlermeldung und Prozedurpfad
        End Try

    End Sub


#End Region


#End Region

#End Region

End Class
