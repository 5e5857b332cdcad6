' Loads the cost types (table KASKOA) of company KA_FIRMA over the ODBC connection cnnPGMKAIBS
' into the shared table dtKASKOA and shows them in the KAANZ grid, optionally narrowed by the
' search text in SUEIN. L_HOLE_KA fills dtKASKOA, may raise dialogs through ASK, and binds the
' grid last; binding triggers KAANZ_InitializeLayout, which reads dtKASKOA's row count for a
' header. Activating a row copies its NUMMER into H_NUMMER and calls L_ANZ. L_HOLE_HK reloads
' dtKASKOA unfiltered and builds the choice list for KA_SUM from it, so calling it replaces
' whatever filtered rows L_HOLE_KA left there.
#Region "Imports"
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinGrid.WordWriter
Imports System.Drawing.Printing
Imports GL
#End Region

Partial Friend Class KASKA010
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Eigene Subroutinen"
    ''' <summary>
    ''' Queries the cost types, warns when several wage cost types carry the P03 mark, and rebinds
    ''' KAANZ to the result.
    ''' </summary>
    Private Sub L_HOLE_KA()
        Dim Fehler As GL.Fehlermeldung 'Fehlermeldung Formular
        ' Unbinding first means the grid stays empty when a search finds nothing, because that
        ' path exits before the rebinding at the end.
        KAANZ.DataSource = Nothing
        Using cmd As New System.Data.Odbc.OdbcCommand()
            cmd.Parameters.Clear()
            ' An empty search text loads every row of the company; any other text switches to the
            ' case-insensitive substring search below.
            If SUEIN.Value = "" Then
                Try

                    cmd.Connection = cnnPGMKAIBS
                    cmd.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? ORDER BY NUMMER ASC"
                    ' ODBC binds the ? markers by the order in which parameters are added, not by
                    ' their names.
                    cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA
                    cmd.CommandType = System.Data.CommandType.Text
                    daKASKOA.SelectCommand = cmd
                    ' A fresh DataTable on each load keeps Fill from adding rows to those of an
                    ' earlier query.
                    dtKASKOA = New DataTable
                    daKASKOA.Fill(dtKASKOA)
                Catch ex As Exception
                    ' Errors go to GL.Fehlermeldung and the method carries on with whatever
                    ' dtKASKOA then holds.
                    Fehler = New GL.Fehlermeldung(New StackTrace, ex)
                End Try
            Else
                Try
                    cmd.Connection = cnnPGMKAIBS
                    ' The search text is matched against NUMMER, BEZ and KBEZ, so the three text
                    ' parameters below must follow FIRMA in this order.
                    cmd.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? AND (LOWER(NUMMER) LIKE ? OR LOWER(BEZ) LIKE ?  OR LOWER(KBEZ) LIKE ?) ORDER BY NUMMER ASC"
                    cmd.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = KA_FIRMA
                    ' Example: search text "Lohn" becomes the pattern "%lohn%", and since the
                    ' columns are lowered too, "LOHN 1" or "Nettolohn" both match.
                    cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "%" & LCase(CStr(SUEIN.Value)) & "%"
                    cmd.Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = "%" & LCase(CStr(SUEIN.Value)) & "%"
                    cmd.Parameters.Add("KBEZ", Odbc.OdbcType.Char).Value = "%" & LCase(CStr(SUEIN.Value)) & "%"

                    cmd.CommandType = System.Data.CommandType.Text
                    daKASKOA.SelectCommand = cmd
                    dtKASKOA = New DataTable
                    daKASKOA.Fill(dtKASKOA)
                    ' With no hits an information dialog with a single OK button is shown and the
                    ' method ends, leaving KAANZ unbound and skipping the P03 check.
                    If dtKASKOA.Rows.Count = 0 Then
                        ' ASKText is rebuilt from scratch; PutItemID stores the text lines T0 to
                        ' T5, the button captions B0 to B5 and the BI value that ASK reads.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Kostenart mit dem Suchbegriff '" & SUEIN.Value & "' gefunden!")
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
                        ' DollarStatus is reset before ASK so a value left by an earlier dialog
                        ' cannot be mistaken for this answer.
                        DollarStatus = 0
                        ASK() 'Dialog stellen
                        Exit Sub
                    End If
                Catch ex As Exception
                    Fehler = New GL.Fehlermeldung(New StackTrace, ex)
                End Try

            End If
        End Using

        ' Once the user has chosen to stop warning, NichtMehrWarnen stays True and the check is
        ' skipped on later loads.
        If NichtMehrWarnen = False Then
            Dim LOHNARTSUM As Integer = 0
            Dim LOHNARTZEILE As String = ""

            ' Counts rows whose P03 is "T" and ART is "S" and collects their numbers; with rows
            ' 4000 and 4100 marked, LOHNARTSUM becomes 2 and LOHNARTZEILE " | 4000 | 4100".
            For ja As Integer = 0 To dtKASKOA.Rows.Count - 1 Step 1
                ' The check runs over the rows just loaded, so a search that finds only one marked
                ' row gives no warning.
                If iBSStr(dtKASKOA.Rows(ja)("P03")).Trim = "T" And iBSStr(dtKASKOA.Rows(ja)("ART")).Trim = "S" Then
                    LOHNARTSUM += 1
                    LOHNARTZEILE &= " | " & iBSStr(dtKASKOA.Rows(ja)("NUMMER")).Trim
                End If
            Next
            ' Exactly one marked row is the accepted state; only two or more raise the notice.
            If LOHNARTSUM > 1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Hinweis: Es sind '" & LOHNARTSUM & "' Lohnkostenarten als EFB 1a Kostenarten markiert!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Entfernen Sie aus Gründen der Eindeutigkeit (siehe Formblatt 221) die")
                PutItemID(ASKText, "T3", "überflüssigen 'EFB 1a' Kennzeichnungen.")
                PutItemID(ASKText, "T4", "")
                ' The collected numbers go on the last text line so the user sees which marks to
                ' remove.
                PutItemID(ASKText, "T5", LOHNARTZEILE)
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "OK (nicht mehr warnen)")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK() 'Dialog stellen

                ' A DollarStatus of 2 is treated as the choice to stop warning; any other answer
                ' only closes the dialog.
                If DollarStatus = 2 Then
                    NichtMehrWarnen = True
                End If

            End If

        End If

        ' Binding comes last so KAANZ_InitializeLayout finds dtKASKOA already filled when it
        ' builds the header count.
        KAANZ.DataSource = dtKASKOA


    End Sub
#End Region

#Region "KAANZ"

#Region "Start Bereich KAANZ"
    ''' <summary>
    ''' Maps the navigation keys to grid cell actions; setting e.Handled keeps the grid from also
    ''' running its own handling of the same key.
    ''' </summary>
    Private Sub KAANZ_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles KAANZ.KeyDown
        ' While StartMerker is True the key is left to the grid's default handling.
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Up
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case Keys.Down
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True

            Case Keys.Right
                ' Left and Right move in tab order, so at the end of a row they continue into the
                ' next row.
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case Keys.Left
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True

            Case Keys.PageDown
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case Keys.PageUp
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            Case Keys.Home 'Pos1 Taste   '-> in die erste Spalte gehen
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstColInBand, False, False)
                e.Handled = True
            Case Keys.End 'End Taste     '-> in die letzte Spalte gehen
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastColInBand, False, False)
                e.Handled = True

            ' Enter is deliberately matched with no action and e.Handled stays False.
            Case Keys.Enter
                'Die Werte will man ohnehin eingeben und nicht per Enter weiterspringen.

        End Select

    End Sub
    ''' <summary>
    ''' Loads the detail of the activated row by putting its trimmed NUMMER into H_NUMMER before
    ''' calling L_ANZ, which therefore relies on H_NUMMER.
    ''' </summary>
    Private Sub KAANZ_AfterRowActivate(sender As Object, e As System.EventArgs) Handles KAANZ.AfterRowActivate
        If StartMerker = True Then Exit Sub
        If KAANZ.ActiveRow Is Nothing Then Exit Sub
        Try
            H_NUMMER.Value = GL.iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value).Trim
            L_ANZ()
        Catch ex As Exception
            ' On failure an expanded row steps back one cell; otherwise the cursor moves to the
            ' next cell and the row below and loading is tried once more, a second failure being
            ' reported.
            If KAANZ.ActiveRow.Expanded Then
                KAANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)
            Else
                Try
                    KAANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                    KAANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                    H_NUMMER.Value = GL.iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value).Trim
                    L_ANZ()
                Catch ex2 As Exception
                    Dim Fehler As GL.Fehlermeldung = New GL.Fehlermeldung(New StackTrace(), ex2)
                End Try
            End If
        End Try
    End Sub

#End Region
#Region "KAANZ Initialisierung"
    ''' <summary>
    ''' Styles the KAANZ grid each time it is bound: shows only NUMMER, BEZ and KA_SUM, read-only,
    ''' then applies a saved layout and translation.
    ''' </summary>
    Private Sub KAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KAANZ.InitializeLayout
        iBS_SetStatusText("Aufbereiten Kostenartenanzeige...")
        Me.Refresh()

        ' With ZEBRA_EIN the colours come from iBSuGrid_InitFarben; without it cell and row
        ' borders are removed and text centred vertically.
        If ZEBRA_EIN Then
            ' Initialisiert die Farben für die Überschriften
            iBSuGrid_InitFarben(KAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            KAANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.None
            KAANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.None
            KAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        End If

        ' Grid Band übernehmen
        Dim GRID_BAND As UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
        Dim X As Integer

        ' Kompletten Header aufbauen
        Try

            ' Grid Band Definieren
            GRID_BAND = e.Layout.Bands(0)
            ' One level with a single group "T1" and hidden group headers keeps every column in
            ' one header row.
            GRID_BAND.LevelCount = 1
            GRID_BAND.Groups.Clear()
            GRID_BAND.ClearGroupByColumns()
            GRID_BAND.GroupHeadersVisible = False

            ' 1. Ebene
            GRID_BAND.Groups.Add("T1")
            ' Hiding the group-by box, together with clearing group-by columns, keeps the rows
            ' ungrouped.
            e.Layout.GroupByBox.Hidden = True

            ' Allgemeine Einstellungen
            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = DefaultableBoolean.True                 ' Zeilen anzeigen
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1                                    ' Max. selektierbare Zeilen
            e.Layout.Override.ShowInkButton = ShowInkButton.Never


            KAANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            KAANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            KAANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            KAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            KAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightSkyBlue

            ' Spalten aufbauen
            Dim COL_Enum As UltraWinGrid.ColumnEnumerator = GRID_BAND.Columns.GetEnumerator

            Do While COL_Enum.MoveNext
                Dim g_Column As UltraWinGrid.UltraGridColumn = COL_Enum.Current

                ' Every column is read-only; together with RowSelect clicks and one selectable
                ' row, the grid serves only for choosing.
                g_Column.CellActivation = UltraWinGrid.Activation.NoEdit
                g_Column.Group = GRID_BAND.Groups("T1")

                Select Case g_Column.Key.ToLower
                    Case "nummer"
                        ' The NUMMER header shows the row count instead of a title, formatted
                        ' "#####0", so 37 rows give "37" and an empty table gives "0".
                        g_Column.Header.Caption = iBSInt(dtKASKOA.Rows.Count).ToString("#####0")
                        g_Column.Width = 50         ' Spaltenbreite
                        g_Column.Header.Appearance.TextHAlign = HAlign.Center   ' Überschriftenausrichtung horizontal
                        g_Column.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        g_Column.Header.Appearance.BackColor = HeaderFarbe
                        g_Column.CellAppearance.TextHAlign = HAlign.Left        ' Zellausrichtung horizontal
                        ' Fixed cell colours apply only without zebra colouring, which otherwise
                        ' supplies them.
                        If Not ZEBRA_EIN Then
                            g_Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            g_Column.CellAppearance.BackColor = OZANZ_FARBE_H

                        End If
                        g_Column.AllowRowFiltering = DefaultableBoolean.False
                        g_Column.Level = 0
                    Case "bez"
                        g_Column.Header.Caption = "Bezeichnung"
                        g_Column.Width = 200        ' Spaltenbreite
                        g_Column.Header.Appearance.TextHAlign = HAlign.Left  ' Überschriftenausrichtung horizontal
                        g_Column.Header.Appearance.BackColor = HeaderFarbe
                        g_Column.CellAppearance.TextHAlign = HAlign.Left        ' Zellausrichtung horizontal
                        If Not ZEBRA_EIN Then
                            g_Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            g_Column.CellAppearance.BackColor = OZANZ_FARBE_H

                        End If
                        g_Column.AllowRowFiltering = DefaultableBoolean.False
                        g_Column.Level = 0
                    Case "ka_sum"
                        g_Column.Header.Caption = "HKA"
                        g_Column.Width = 20        ' Spaltenbreite
                        g_Column.Header.Appearance.TextHAlign = HAlign.Left  ' Überschriftenausrichtung horizontal
                        g_Column.Header.Appearance.BackColor = HeaderFarbe
                        g_Column.CellAppearance.TextHAlign = HAlign.Left        ' Zellausrichtung horizontal
                        If Not ZEBRA_EIN Then
                            g_Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            g_Column.CellAppearance.BackColor = OZANZ_FARBE_H

                        End If
                        g_Column.AllowRowFiltering = DefaultableBoolean.False
                        g_Column.Level = 0

                    ' Any other column is hidden and removed from the column chooser, so only the
                    ' three listed ones can be shown.
                    Case Else
                        g_Column.Hidden = True
                        g_Column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                End Select

            Loop

            X = 0

            ' Fixes the order NUMMER, BEZ, KA_SUM at positions 0, 1 and 2; a missing column key
            ' throws and is caught below.
            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = X : X += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = X : X += 1
            e.Layout.Bands(0).Columns("KA_SUM").Header.VisiblePosition = X : X += 1

        Catch ex As Exception
            ' An error here ends the method before zebra colours, saved layout and translation are
            ' applied and before the status text is cleared.
            Dim Fehler As GL.Fehlermeldung = New GL.Fehlermeldung(New StackTrace(), ex)
            Exit Sub
        End Try

        'Zebrastreifen Einstellungen
        If ZEBRA_EIN = True Then
            Try
                ' With zebra colouring the active row colours AKT_ZEILE_V and AKT_ZEILE_H are set
                ' on every band's override.
                Dim QB_Enum As UltraWinGrid.BandEnumerator = KAANZ.DisplayLayout.Bands.GetEnumerator
                Do While QB_Enum.MoveNext
                    Dim Quell_Band As UltraWinGrid.UltraGridBand = QB_Enum.Current
                    Dim ASUO As UltraWinGrid.UltraGridOverride = Quell_Band.Override

                    ' Farben zurücksetzen
                    ASUO.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    ASUO.ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    ASUO = Nothing
                Loop
            Catch ex As Exception
                Dim Fehler As GL.Fehlermeldung = New GL.Fehlermeldung(New StackTrace(), ex)
                Exit Sub
            End Try
        End If
        'Layout laden
        If KAANZ.iBSLayoutVerwalten = True Then KAANZ.iBSLayoutLaden()

        'Grid übersetzen
        iBSTranslateGrid(KAANZ)

        KAANZ.Show()

        ' Clears the status text set at the start of the method.
        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

#End Region

#End Region

#Region "KA_SUM"
    ''' <summary>
    ''' Builds the choice list for KA_SUM: a blank entry, then every cost type whose own KA_SUM is
    ''' empty, keyed by NUMMER.
    ''' </summary>
    Private Sub L_HOLE_HK()
        Dim dtHKA As New DataTable
        dtHKA.TableName = "hka"
        dtHKA.Columns.Add("KEY", GetType(String))
        dtHKA.Columns.Add("BEZ", GetType(String))
        Dim Fehler As GL.Fehlermeldung 'Fehlermeldung Formular
        Using cmd As New System.Data.Odbc.OdbcCommand()
            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? ORDER BY NUMMER ASC"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA
                cmd.CommandType = System.Data.CommandType.Text
                daKASKOA.SelectCommand = cmd
                ' This replaces the shared dtKASKOA with the full company list, discarding any
                ' search result from L_HOLE_KA.
                dtKASKOA = New DataTable
                daKASKOA.Fill(dtKASKOA)
            Catch ex As Exception
                Fehler = New GL.Fehlermeldung(New StackTrace, ex)
            End Try
        End Using

        ' The blank first row lets the user pick no parent entry, stored as an empty KEY.
        dtHKA.Rows.Add("", "")
        Dim HK_NUMMER As String = ""
        Dim HK_KBEZ As String = ""

        For ja As Integer = 0 To dtKASKOA.Rows.Count - 1 Step 1
            ' Only rows without a KA_SUM value of their own are offered, so a cost type already
            ' assigned to another does not appear as a choice.
            If iBSStr(dtKASKOA.Rows(ja)("KA_SUM")).Trim = "" Then
                HK_NUMMER = iBSStr(dtKASKOA.Rows(ja)("NUMMER")).Trim
                HK_KBEZ = iBSStr(dtKASKOA.Rows(ja)("KBEZ")).Trim
                ' Example: NUMMER "4000" with KBEZ "Lohn" yields KEY "4000" and the shown text
                ' "4000 Lohn".
                dtHKA.Rows.Add(HK_NUMMER, HK_NUMMER & " " & HK_KBEZ)
            End If
        Next

        ' The control shows BEZ and stores KEY, so its value is the bare number.
        KA_SUM.DataSource = dtHKA
        KA_SUM.DisplayMember = "BEZ"
        KA_SUM.ValueMember = "KEY"
    End Sub

    ''' <summary>
    ''' Shows only the BEZ column of the KA_SUM list, with an empty header and fixed colours; KEY
    ''' stays hidden.
    ''' </summary>
    Private Sub KA_SUM_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KA_SUM.InitializeLayout
        'init Grid
        Try
            Dim GRID_BAND As UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            Dim X As Integer

            KA_SUM.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            KA_SUM.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightSkyBlue

            GRID_BAND.ColHeadersVisible = True

            Dim COL_Enum As UltraWinGrid.ColumnEnumerator = GRID_BAND.Columns.GetEnumerator

            Do While COL_Enum.MoveNext
                Dim g_Column As UltraWinGrid.UltraGridColumn = COL_Enum.Current
                g_Column.Header.Appearance.TextVAlign = VAlign.Middle
                g_Column.Header.Appearance.BackColor = HeaderFarbe

                g_Column.CellAppearance.TextVAlign = VAlign.Middle

                Select Case g_Column.Key.ToLower
                    Case "bez"
                        g_Column.Header.Caption = ""
                        g_Column.Width = 100        ' Spaltenbreite
                        g_Column.CellAppearance.TextHAlign = HAlign.Left        ' Zellausrichtung horizontal
                        g_Column.CellAppearance.ForeColor = FARBE_ANZ_V
                        g_Column.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else
                        g_Column.Hidden = True

                End Select

            Loop

            ' X starts at -1 so the increment before each assignment gives BEZ position 0.
            X = -1

            X += 1 : e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = X

        Catch ex As Exception
            Dim Fehler As GL.Fehlermeldung = New GL.Fehlermeldung(New StackTrace(), ex)
            Exit Sub
        End Try

    End Sub
#End Region



End Class
