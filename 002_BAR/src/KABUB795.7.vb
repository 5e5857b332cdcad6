' Sets up a form's project grid PRANZ and restores and saves its window settings. When the grid
' raises InitializeLayout, PRANZ_InitializeLayout shapes band 0 into one group showing five
' columns in a fixed order. It applies either the shared colour scheme or per-column colours,
' depending on ZEBRA_EIN, and then loads any saved grid layout and translates captions. L_HOLE_VG
' and L_SETZE_VG share the adapter daKAVOR and the table dtKAVOR, and read and write one KAVOR row
' per form name and user, whose DRVOR field holds keyed settings. L_HOLE_VG creates that row with
' defaults when it is missing, so it must run before L_SETZE_VG can save.
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Partial Friend Class KABUB795
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs each time PRANZ raises InitializeLayout. The status text is set and the form refreshed
    ''' first, so the message is painted before the column setup runs. An exception in either Try
    ''' block ends the method early, which also skips the layout loading, Show and translation at
    ''' the end.
    ''' </summary>
    Private Sub PRANZ_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PRANZ.InitializeLayout
        Me.iBS_SetStatusText("Aufbereiten Projektanzeige...")
        Me.Refresh()
        ' Initialisierung des Grids
        If ZEBRA_EIN Then
            ' With ZEBRA_EIN set, colours come from iBSuGrid_InitFarben and the per-column colour
            ' branches below are skipped; otherwise solid cell and row borders are used and each
            ' visible column gets its own fore and back colours.
            iBSuGrid_InitFarben(Me.PRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            Me.PRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            Me.PRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            Me.PRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        Try
            With e.Layout.Bands(0)
                ' Gridinhalt formatieren
                .LevelCount = 1                                                 ' Ebenenanzahl
                ' The group list is cleared before T1 is added, so a repeated call starts from an
                ' empty list; the loop below puts every column into T1.
                .Groups.Clear()                                                 ' Spalte löschen
                .GroupHeadersVisible = False
                .Groups.Add("T1")                                               ' Tabelle 1
                e.Layout.GroupByBox.Hidden = True                               ' GroupByBox verbergen
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True                  ' zeigt leere Zusatzzeilen an 11.08.16
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.opts_16
                e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver

                ' EditAndSelectText only has an effect on MARK, because the loop below leaves that
                ' as the single editable column.
                e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
                e.Layout.Override.MaxSelectedRows = 10000
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

                ' The active cell border and the selection overlay border use the same
                ' ActiveCellBorderThickness value, so changing it affects both.
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue 'Activate und blaue Markierung von Columnnames 20.12.2016
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue  'Activate und blaue Markierung von Rownames 20.12.2016
                Me.PRANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                Me.PRANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                Me.PRANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

                Me.PRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                Me.PRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue 'Farbige Hinterlegung der gewählten Zeile sobald Maus darüberfliegt

                .Columns("MARK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("MARK").Group = .Groups("T1")
                .Columns("MARK").Level = 0

                ' Eigenschaften aller Bänder formatieren
                Dim enumColumns As ColumnEnumerator = .Columns.GetEnumerator
                Dim column As UltraGridColumn
                ' Every column is first made read-only and put into T1. The Select then matches on
                ' the lower-cased key, so "Nummer" and "NUMMER" take the same branch.
                While enumColumns.MoveNext
                    column = enumColumns.Current
                    column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    column.Group = .Groups("T1")
                    Select Case column.Key.ToLower
                        Case "mark"
                            column.Header.Caption = ""
                            column.Header.Appearance.Image = My.Resources.opts_16
                            column.Header.Appearance.ImageHAlign = HAlign.Center
                            column.Header.ToolTipText = "Aktiviert: Dieses Projekt wird zur Sollkostenübergabe markiert."
                            column.Header.Appearance.TextHAlign = HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            column.Width = 20
                            ' This overrides the NoEdit set above, so the checkbox is the only
                            ' cell a user can change, and it stays a tab stop.
                            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                            column.TabStop = True
                        Case "nummer"
                            ' The header shows HITS in square brackets, e.g. HITS = 42 gives the
                            ' caption "[42]".
                            column.Header.Caption = "[" & HITS & "]"
                            column.Width = 50
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                        Case "kubez1"
                            column.Header.Caption = "Baumaßnahme"
                            column.Width = 200
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                        Case "kostenstelle"
                            column.Header.Caption = "Kostenstelle"
                            column.Width = 50
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                        Case "baufuehrer"
                            column.Header.Caption = "Bauleiter"
                            column.Width = 50
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            column.Level = 0
                        Case Else
                            ' Any column not named in a case is hidden and also excluded from the
                            ' column chooser, so users cannot bring it back from there.
                            column.Hidden = True
                            column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select
                End While
                ' Spaltenreihenfolge verändern 'eintragen
                Dim pos As Integer = 0
                ' VisiblePosition counts up from 0, giving MARK 0, NUMMER 1, KUBEZ1 2,
                ' KOSTENSTELLE 3 and BAUFUEHRER 4; to add a visible column, insert a line at the
                ' place it should appear.
                e.Layout.Bands(0).Columns("MARK").Header.VisiblePosition = pos : pos += 1
                e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = pos : pos += 1
                e.Layout.Bands(0).Columns("KUBEZ1").Header.VisiblePosition = pos : pos += 1
                e.Layout.Bands(0).Columns("KOSTENSTELLE").Header.VisiblePosition = pos : pos += 1
                e.Layout.Bands(0).Columns("BAUFUEHRER").Header.VisiblePosition = pos : pos += 1

            End With
        Catch ex As Exception
            ' The error object is built with the current stack trace and the exception. The method
            ' then exits, so the grid keeps whatever settings had been applied before the failure.
            Dim test As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        ' In the zebra scheme the active-row colours are set on every band, not only on band 0.
        If ZEBRA_EIN Then
            Try
                For Each band As UltraGridBand In Me.PRANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next band
            Catch ex As Exception
                Dim test As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        ' A saved layout is loaded only when iBSLayoutVerwalten is on, as set from
        ' AppVar.LayoutVerwalten in L_HOLE_VG. It is applied after the defaults above, so the
        ' saved settings take precedence over them.
        If Me.PRANZ.iBSLayoutVerwalten Then Me.PRANZ.iBSLayoutLaden()
        Me.PRANZ.Show()
        ' Translation runs last, so it works on the final captions, including those that come from
        ' a loaded layout.
        iBSTranslate.iBSTranslateGrid(Me.PRANZ)
    End Sub

    ''' <summary>
    ''' ART "AUS" hides UPB and shows MONAT again. Any other value, including an empty string, shows
    ''' a reset bar in MONAT's place, with V_MAX as the maximum and a step of 1; e.g. V_MAX = 250
    ''' takes 250 steps to fill.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            Me.UPB.Hide()
            Me.MONAT.Show()
        Else
            Me.UPB.Value = 0
            Me.UPB.Show()
            Me.MONAT.Hide()
            Me.UPB.Width = 250
            Me.UPB.Maximum = V_MAX
            ' When UPB_WiN is set, the themed fill is kept; otherwise the themed fill is made
            ' transparent and the fill colours UPB_FARBE_V and UPB_FARBE_H are set.
            If UPB_WiN Then
                Me.UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                Me.UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                Me.UPB.FillAppearance.ForeColor = UPB_FARBE_V
                Me.UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            Me.UPB.Step = 1
        End If
    End Sub

    ''' <summary>
    ''' Loads this form's saved settings and applies them: the grid identity used for layout
    ''' storage, the window size and position, the menu check states and the FIRMA box. Any
    ''' exception ends it silently; the command is still disposed, but the colour assignments at the
    ''' end are skipped.
    ''' </summary>
    Private Sub L_HOLE_VG() 'telleRio.telleRioAppvariables 
        ' These values identify the layout that PRANZ stores and loads. PRANZ_InitializeLayout
        ' checks iBSLayoutVerwalten before loading, so they are expected to be set before PRANZ
        ' raises InitializeLayout.
        Me.PRANZ.iBSFirma = AppVar.FIRMA ' eintragen
        Me.PRANZ.iBSProgramm = Me.Name  ' eintragen
        Me.PRANZ.iBSBenutzer = AppVar.BENUTZER  ' eintragen
        Me.PRANZ.iBSLayoutName = "STANDARD" ' immer
        Me.PRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS ' immer
        Me.PRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten ' immer

        Dim comPGMKAIBS As New Odbc.OdbcCommand
        ' ******* Parameterliste löschen
        comPGMKAIBS.Parameters.Clear()
        Try
            comPGMKAIBS.Connection = cnnPGMKAIBS
            ' The query is parameterised by form name and user, so each user keeps one settings
            ' row per form.
            comPGMKAIBS.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            comPGMKAIBS.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            comPGMKAIBS.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            comPGMKAIBS.CommandType = CommandType.Text
            daKAVOR.SelectCommand = comPGMKAIBS
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives the insert, update and delete commands from the select
            ' command; daKAVOR.Update needs them to write the default row below.
            Dim cb As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim DRVOR As String = ""
            ' Fill runs a second time here, and its return value decides the branch. A result of 0
            ' means the database holds no row for this form and user, so a default row is built
            ' and inserted.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim row As DataRow = dtKAVOR.NewRow
                ' The defaults set tsm_TT to "T", place the window at 370/80 with a size of 818 by
                ' 873, and mark it as not maximised; these match the fallback values used further
                ' down.
                UFModule.PutItemID(DRVOR, "tsm_TT", "T")
                UFModule.PutItemID(DRVOR, "X_POS", "370")               'X-Lage Fenster
                UFModule.PutItemID(DRVOR, "Y_POS", "80")                'Y-Lage Fenster
                UFModule.PutItemID(DRVOR, "ME_X", "818")                'Breite Fenster
                UFModule.PutItemID(DRVOR, "ME_Y", "873")                'Höhe Fenster
                UFModule.PutItemID(DRVOR, "MERKER_MAX", "F")
                row("DRVOR") = DRVOR
                row("PROGRAMM") = Me.Name
                row("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(row)
                daKAVOR.Update(dtKAVOR)
            Else
                ' For an existing row, only the first row's DRVOR is used.
                DRVOR = CStr(dtKAVOR.Rows(0)("DRVOR"))
            End If

            ' A maximised window skips the size and position code. In that case X_POS and Y_POS
            ' keep the values they held before this call, and the screen check below tests those
            ' values.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim ME_X As Integer = 818                         'Breite Fenster
                Dim ME_Y As Integer = 873                         'Höhe Fenster
                Try
                    ME_X = iBSInt(GetItemID(DRVOR, "ME_X"))                     'Breite Fenster
                    ME_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))                     'Höhe Fenster
                    ' A width or height below 200, or any exception while parsing them, falls back
                    ' to 818 and 873.
                    If ME_X < 200 Then ME_X = 818
                    If ME_Y < 200 Then ME_Y = 873
                Catch exc As Exception
                    ME_X = 818
                    ME_Y = 873
                End Try
                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))                       'X-Lage Fenster
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))                       'Y-Lage Fenster
                ' Positions below 10 fall back to 370 and 80.
                If X_POS < 10 Then X_POS = 370
                If Y_POS < 10 Then Y_POS = 80
                ' Sizes above 825 by 880 are cut back to the defaults, so a restored window is
                ' never wider than 825 or taller than 880. E.g. a saved width of 1024 becomes 818,
                ' 600 stays 600, and 150 has already become 818 above.
                If ME_X > 825 Then ME_X = 818
                If ME_Y > 880 Then ME_Y = 873
                Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)          'Größe des Fensters 
            End If

            ' The position counts as valid only when X_POS is at most the width, and Y_POS at most
            ' the height, of every screen. Each screen's size is compared, not its offset.
            ' Example: with screens 1920 and 1280 wide, an X_POS of 1500 fails on the second
            ' screen.
            Dim alleScreens As Screen() = Screen.AllScreens
            Dim st As Boolean = True
            Dim txt As String = ""
            For Each s As Screen In alleScreens
                txt = txt & s.DeviceName
                Dim width As Integer = s.Bounds.Width
                Dim height As Integer = s.Bounds.Height
                If X_POS > width Then
                    st = False
                    Exit For
                End If
                If Y_POS > height Then
                    st = False
                    Exit For
                End If
            Next

            ' When the check fails, tsm_NORM is clicked in code. StartMerker is False only for
            ' that click and is set back to True afterwards.
            If st = False Then
                StartMerker = False
                Me.tsm_NORM.PerformClick()
                StartMerker = True
            End If
            ' tsm_SCHRIST is checked only for a stored "T", and only then is L_SCHRIST run; an
            ' empty or any other value leaves it unchecked.
            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                Me.tsm_SCHRIST.Checked = False
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                Me.tsm_SCHRIST.Checked = True
                L_SCHRIST()
            Else
                Me.tsm_SCHRIST.Checked = False
            End If
            ' tsm_TT defaults to checked: an empty value or "T" checks it, and anything else
            ' unchecks it.
            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                Me.tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    Me.tsm_TT.Checked = True
                Else
                    Me.tsm_TT.Checked = False
                End If
            End If
            ' With no stored FIRMA, AppVar.FIRMA is shown instead. Either way the value goes
            ' through iBSInt and the format "##0", which gives plain digits without grouping, e.g.
            ' 7 gives "7" and 0 gives "0".
            If iBSStr(GetItemID(DRVOR, "FIRMA")) = "" Then
                Me.TST_FIRMA.Text = iBSInt(AppVar.FIRMA).ToString("##0")
            Else
                Me.TST_FIRMA.Text = iBSInt(iBSStr(GetItemID(DRVOR, "FIRMA"))).ToString("##0")
            End If
        Catch ex As Exception
            ' Errors here end the method without any message, unlike L_SETZE_VG.
            Exit Sub
        Finally
            ' The command is disposed in Finally on both success and failure; disposing it does
            ' not close cnnPGMKAIBS.
            If comPGMKAIBS IsNot Nothing Then comPGMKAIBS.Dispose()
        End Try
        Me.F7.ForeColor = F7_FARBE_V
        Me.F7.BackColor = F7_FARBE_H
        Me.F8.ForeColor = F8_FARBE_V
        Me.F8.BackColor = F8_FARBE_H
    End Sub

    ''' <summary>
    ''' Saves the current window state, position, size, menu checks and FIRMA text back into the
    ''' user's KAVOR row. It reads Rows(0) without checking the count, so it depends on L_HOLE_VG
    ''' having created the row; if there is none, the resulting exception is reported through the
    ''' message below.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim comPGMKAIBS As New Odbc.OdbcCommand
        ' ******* Parameterliste löschen
        comPGMKAIBS.Parameters.Clear()
        Try
            comPGMKAIBS.Connection = cnnPGMKAIBS
            comPGMKAIBS.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            comPGMKAIBS.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            comPGMKAIBS.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            comPGMKAIBS.CommandType = CommandType.Text
            daKAVOR.SelectCommand = comPGMKAIBS
            ' The table is cleared and refilled, so the row edited below is the current database
            ' row and Update sends an update for it rather than an insert.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim DRVOR As String = ""
            DRVOR = CStr(dtKAVOR.Rows(0)("DRVOR"))

            Dim sqlROW As DataRow = dtKAVOR.Rows(0)
            ' When the window is maximised, the position and size written below are those of the
            ' maximised window; on the next load they are not used, because MERKER_MAX is "T".
            If Me.WindowState = FormWindowState.Maximized Then
                UFModule.PutItemID(DRVOR, "MERKER_MAX", "T")
            Else
                UFModule.PutItemID(DRVOR, "MERKER_MAX", "F")
            End If

            UFModule.PutItemID(DRVOR, "X_POS", CStr(Me.Location.X))              'X-Lage Fenster
            UFModule.PutItemID(DRVOR, "Y_POS", CStr(Me.Location.Y))              'Y-Lage Fenster
            UFModule.PutItemID(DRVOR, "ME_X", CStr(Me.Width))                    'Breite Fenster
            UFModule.PutItemID(DRVOR, "ME_Y", CStr(Me.Height))                   'Höhe Fenster
            If Me.tsm_SCHRIST.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_SCHRIST", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_SCHRIST", "F")
            End If
            If Me.tsm_TT.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_TT", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_TT", "F")
            End If
            ' FIRMA is saved as the raw text of the box. On the next load it is passed through
            ' telleRioInt and reformatted.
            UFModule.PutItemID(DRVOR, "FIRMA", Me.TST_FIRMA.Text)
            ' PROGRAMM and BENUTZER are written back with the same values, so the row still
            ' matches the query's key.
            sqlROW("DRVOR") = DRVOR
            sqlROW("PROGRAMM") = Me.Name
            sqlROW("BENUTZER") = AppVar.BENUTZER
            ' Update writes the modified row using the UpdateCommand built above.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ' ASKText is reset first, so no entries from an earlier use remain. T0 holds the
            ' message, T1 to T5 and B1 to B5 are blanked, B0 is "OK" and BI is "F"; DollarStatus
            ' is set to 0 before ASK is called.
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            Exit Sub
        Finally
            If comPGMKAIBS IsNot Nothing Then comPGMKAIBS.Dispose()
        End Try
    End Sub

End Class
