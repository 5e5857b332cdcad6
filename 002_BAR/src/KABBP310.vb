' Lists the positions that have Ansätze on one Aufmaßblatt and deletes the KABMED rows of the
' positions the user marks, for that sheet only. On load, L_START opens the ODBC connections and
' reads the sheet number from BAR_Global.VerbindungsOffizier. L_HOLE_VG then restores window
' settings from KAVOR, and L_HOLE_OZ fills the grid with one row per distinct OZ, using KABPOS for
' the display OZ and short text. Ticking the MAR column and pressing F12 asks for confirmation
' through BAR_Subs.ASK and runs one DELETE per marked row. F7, Escape or any other close writes
' size, position and options back to KAVOR through L_SETZE_VG.
Imports System.Data.Odbc
Imports GL
Imports GL.UFModule
Imports GL.GLModule
Imports GL.iBSTranslate

Partial Class KABBP310
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Base window title; L_START appends the sheet number in quotes, so sheet 12 gives a title
    ''' ending in " '12'".
    ''' </summary>
    Dim Me_Text As String = "Positionsliste (Ansätze) von Aufmaßblatt"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    ''' <summary>
    ''' Both connections are opened in L_START and closed in KABBP310_FormClosed; every KAVOR,
    ''' KABMED and KABPOS command in this form runs on cnnPGMKAIBS.
    ''' </summary>
    Private cnnPGMDBIBS As New OdbcConnection
    Private cnnPGMKAIBS As New OdbcConnection
    Private transPGM As OdbcTransaction

    ''' <summary>
    ''' L_HOLE_VG, L_SETZE_VG and tsm_INFO_Click share this KAVOR adapter and table. Each one sets
    ''' its own select command and clears the table before filling, so none depends on what an
    ''' earlier call left behind.
    ''' </summary>
    Private daKAVOR As New OdbcDataAdapter
    Private dtKAVOR As New DataTable
    Private daKASFIT As New OdbcDataAdapter
    Private dtKASFIT As New DataTable
    ''' <summary>
    ''' Filled by L_HOLE_OZ with every KABMED row of the current firm, project and sheet, sorted by
    ''' OZ; the grid rows are derived from it.
    ''' </summary>
    Private daKABMEK As New OdbcDataAdapter
    Private dtKABMEK As New DataTable
    Private cbKABMEK As OdbcCommandBuilder
    Private daKABMED As New OdbcDataAdapter
    Private dtKABMED As New DataTable
    Private cbKABMED As OdbcCommandBuilder
    ''' <summary>
    ''' Refilled by L_LESE_OZ on each lookup, so it holds only the rows of the OZ looked up last.
    ''' </summary>
    Private daKABPOS As New OdbcDataAdapter
    Private dtKABPOS As New DataTable

    Private daOZ As New OdbcDataAdapter
    ''' <summary>
    ''' Data source of the OZANZ grid, recreated by L_HOLE_OZ with the columns MAR (deletion mark),
    ''' OZ_ (stored OZ, used as the DELETE key), DOZ (display OZ) and TEX (short text).
    ''' </summary>
    Private dtOZ As New DataTable
    Private drOZ As DataRow = dtOZ.NewRow
    Private dtPROTO As New DataTable
    Private drPROTO As DataRow = dtPROTO.NewRow
    Private nrPROTO As Integer = 0

    ''' <summary>
    ''' Marked rows are counted first. With none, an information box appears and nothing else
    ''' happens; otherwise the user confirms, cancels with marks cleared, or cancels with marks
    ''' kept.
    ''' </summary>
    Private Sub L_LOE_OZ()

        BAR_Global.ASKText = ""
        Dim ANZ_MAR As Integer = 0
        ' Counts ticked MAR cells over all grid rows; the count goes into the question and becomes
        ' the progress bar maximum.
        For Each rowBand As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
            If rowBand.Cells("MAR").Value = True Then ANZ_MAR = ANZ_MAR + 1
        Next
        If ANZ_MAR = 0 Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Es sind keine Positionen, deren Ansätze (in diesem Blatt)")
            PutItemID(BAR_Global.ASKText, "T1", "gelöscht werden sollen, markiert!")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If

        'Antwort Frage
        BAR_Global.ASKText = ""
        ' ASKText is rebuilt from empty for each dialog so no keys from the previous message carry
        ' over.
        PutItemID(BAR_Global.ASKText, "T0", "Sollen die Ansätze der")
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", CStr(ANZ_MAR))
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", "markierten Positionen wirklich gelöscht werden?")
        PutItemID(BAR_Global.ASKText, "T5", "")
        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "Abbruch und markierte Positionen entfernen")
        PutItemID(BAR_Global.ASKText, "B2", "Abbruch und markierte Positionen 'nicht' entfernen")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")
        PutItemID(BAR_Global.ASKText, "BI", "?")
        ' ASK hands the user's answer back in BAR_Global.DollarStatus, which the branches below
        ' evaluate.
        BAR_Subs.ASK()

        ' Answer 2 cancels and clears every mark and selection. Answer 3 cancels but keeps the
        ' marks and only deselects. Any other value goes on to delete.
        If BAR_Global.DollarStatus = 2 Then
            For Each rowBand As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                If rowBand.Cells("MAR").Value = True Then
                    rowBand.Selected = False
                    rowBand.Cells("MAR").Value = False
                End If
            Next
        Else
            If BAR_Global.DollarStatus = 3 Then
                For Each rowBand As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                    If rowBand.Cells("MAR").Value = True Then rowBand.Selected = False
                Next
            Else

                ' The bar's maximum is the mark count and each marked row advances it one step, so
                ' with 4 marks it runs from 0 to 4.
                L_PB_ANZ("EIN", ANZ_MAR)
                iBS_SetStatusText("Löschen der Ansätze der Positionen aktiv...")
                Me.Refresh()
                ' The caption shows cancel while deleting and is set back to "F7: Ende" before the
                ' closing click below.
                F7.Text = "F7: Abbrechen"

                ' ANZ_MAR is reused: set back to zero, it now counts deletes instead of marks.
                ANZ_MAR = 0
                For Each rowBand As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                    If rowBand.Cells("MAR").Value = True Then
                        UPB.PerformStep()
                        ' The counter rises only after the DELETE has run. A row whose delete throws
                        ' is logged and not counted, so the total in the closing message counts
                        ' deleted positions.
                        Dim daCmd As New Odbc.OdbcCommand
                        Try
                            With daCmd
                                .Connection = cnnPGMKAIBS
                                .Parameters.Clear()

                                ' One statement removes every KABMED row of this OZ on this sheet,
                                ' keyed by the stored OZ_ value rather than the displayed DOZ.
                                ' Each row uses its own command with no enclosing transaction, so
                                ' rows deleted before a later failure stay deleted.
                                .CommandText = "DELETE KABMED WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND BLATT = ?"
                                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = iBSStr(rowBand.Cells("OZ_").Value)
                                .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = BLATT_NR
                                .CommandType = CommandType.Text
                                .ExecuteNonQuery()
                                ANZ_MAR = ANZ_MAR + 1
                            End With
                        Catch ex As Exception
                            ' The failure goes to Fehlermeldung with the current stack trace, and
                            ' the loop continues with the next marked row.
                            Dim st As New StackTrace()
                            Dim FEM As New Fehlermeldung(st, ex, False)
                        Finally
                            daCmd.Dispose()
                        End Try

                    End If
                Next

                BAR_Global.ASKText = ""
                ' The count reported is the number of executed deletes; for example, 3 marks with
                ' one failing delete reports '2' Positionen.
                PutItemID(BAR_Global.ASKText, "T0", "Es wurden bei '" & ANZ_MAR & "' Positionen die Ansätze des Blattes '" & BLATT_NR & "' gelöscht!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()

                L_PB_ANZ("AUS", 0)

                F7.Text = "F7: Ende"

                ' The click runs F7_Click, which sets DollarStatus to -1, saves the window
                ' settings through L_SETZE_VG and closes the form.
                Me.F7.PerformClick()
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads all KABMED rows of the sheet and adds one dtOZ row per distinct OZ, taking display OZ
    ''' and short text from L_LESE_OZ. With no rows it informs the user and closes the form through
    ''' F7; on a query error it leaves the grid unbound and returns.
    ''' </summary>
    Private Sub L_HOLE_OZ()
        Cursor.Current = Cursors.WaitCursor

        'Abfüllen der Texte in die Tabelle für LV-Anzeige
        dtOZ = New DataTable()
        ' A fresh table on each call, so the grid never shows rows from an earlier load.
        dtOZ.Columns.Add("MAR", GetType(Boolean))
        dtOZ.Columns.Add("OZ_", GetType(String))
        dtOZ.Columns.Add("DOZ", GetType(String))
        dtOZ.Columns.Add("TEX", GetType(String))

        Dim daCmd As New Odbc.OdbcCommand
        With daCmd
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS

                .CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ? ORDER BY OZ ASC"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = BLATT_NR
                daKABMED.SelectCommand = daCmd
                dtKABMED = New DataTable
                daKABMED.Fill(dtKABMED)
                If dtKABMED.Rows.Count = 0 Then
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "In diesem Aufmaßblatt existieren keine Ansätze!?")
                    PutItemID(BAR_Global.ASKText, "T1", "")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "!")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    ' Nothing is left to show, so the form closes through F7_Click; the Finally
                    ' still disposes the command on the way out.
                    F7.PerformClick()
                    Exit Sub
                End If

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim FEM As New Fehlermeldung(st, ex, False)
                Exit Sub
            Finally
                daCmd.Dispose()
            End Try
        End With

        ' The first KABMED row seeds the grid. The loop then compares each row with the last OZ
        ' added, so sorted values A, A, B, C, C produce grid rows A, B, C. The ORDER BY makes this
        ' work: unsorted values A, B, A would give A, B, A.
        Dim l_oz_ As String = dtKABMED.Rows(0).Item("OZ")
        Dim l_doz As String = ""
        Dim l_tex As String = ""
        L_LESE_OZ(l_oz_, l_doz, l_tex)

        Dim drOZ As DataRow = dtOZ.NewRow

        drOZ("OZ_") = l_oz_
        drOZ("DOZ") = l_doz
        drOZ("TEX") = l_tex
        ' The row is added from the values directly with MAR = False, so every position starts
        ' unmarked.
        dtOZ.Rows.Add(False, l_oz_, l_doz, l_tex)

        ' The loop starts at index 0, so the first row matches the seed OZ and adds nothing.
        For z As Integer = 0 To dtKABMED.Rows.Count - 1
            If dtKABMED.Rows(z).Item("OZ") = l_oz_ Then
            Else
                l_oz_ = dtKABMED.Rows(z).Item("OZ")
                ' l_doz is emptied before each lookup, so a position missing from KABPOS shows an
                ' empty OZ column next to the notice text.
                l_doz = ""
                L_LESE_OZ(l_oz_, l_doz, l_tex)
                drOZ = dtOZ.NewRow
                l_oz_ = dtKABMED.Rows(z).Item("OZ")
                drOZ("OZ_") = l_oz_
                drOZ("DOZ") = l_doz
                drOZ("TEX") = l_tex

                dtOZ.Rows.Add(False, l_oz_, l_doz, l_tex)
            End If
        Next

        ' Setting the DataSource makes the grid build its layout, which runs
        ' OZANZ_InitializeLayout for the MAR, DOZ and TEX columns.
        OZANZ.Show()
        OZANZ.DataSource = dtOZ

        ' The progress bar stays hidden while the list is shown.
        L_PB_ANZ("AUS", 0)

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Looks up one position in KABPOS by firm, project and OZ and returns the display OZ and short
    ''' text through the ByRef parameters. Without a matching row, _tex becomes a fixed notice and
    ''' _doz is left as passed in. Errors are reported through Fehlermeldung.
    ''' </summary>
    Private Sub L_LESE_OZ(ByRef _oz_ As String, ByRef _doz As String, ByRef _tex As String)

        Dim daCmd As New Odbc.OdbcCommand
        With daCmd
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS

                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz_

                .CommandType = CommandType.Text
                daKABPOS.SelectCommand = daCmd
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                If dtKABPOS.Rows.Count = 0 Then
                    _tex = "Die Position ist nicht mehr vorhanden!"
                    Exit Sub
                End If

                ' Only the first KABPOS row is used. Its OZ goes to KAS113.KAS113_LSHIFT together
                ' with the BAR_Global OZ structure fields, and _doz, passed as the last argument,
                ' is what the grid's OZ column shows.
                KAS113.KAS113_LSHIFT(CStr(dtKABPOS.Rows(0).Item("OZ")), BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3,
                                        BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3,
                                        BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND, _doz)

                ' Trimmed, so trailing padding from the TEXT field does not reach the grid.
                _tex = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim FEM As New Fehlermeldung(st, ex, False)
            Finally
                daCmd.Dispose()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Runs when dtOZ is bound. It sets colors, a single column group, one selectable row and the
    ''' three visible columns; every other dtOZ column, such as OZ_, is hidden. A saved user layout
    ''' is then loaded over these settings, and the grid is translated.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

        iBS_SetStatusText("")
        Me.Refresh()

        ' With zebra colors on, BAR_Subs.iBSuGrid_InitFarben colors the rows and the per-column
        ' colors below are skipped. Otherwise the grid gets solid borders and each column gets the
        ' TLANZ colors.
        If BAR_Global.ZEBRA_EIN Then
            BAR_Subs.iBSuGrid_InitFarben(OZANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1,
                                       BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
        Else
            OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' All columns go into the single group T1 at level 0 with group headers hidden, so
            ' they appear as one plain header row.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' At most one row can be selected at a time; deletion is driven by the MAR ticks, not
            ' by selection.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
            OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            OZANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
            OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            OZANZ.DisplayLayout.Override.DefaultRowHeight = 25

            With e.Layout.Bands(0)
                .Columns("MAR").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("MAR").Group = .Groups("T1")
                .Columns("MAR").Level = 0
                Dim _c_ As Infragistics.Win.UltraWinGrid.UltraGridColumn
                For Each _c_ In .Columns
                    ' Every column is made read-only first, and the cases below reopen MAR for
                    ' ticking and TEX for typing, so these assignments must stay in this order.
                    _c_.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    _c_.Group = .Groups("T1")

                    Select Case _c_.Key.ToLower
                        Case "mar"
                            _c_.Header.Caption = ""
                            _c_.Header.Appearance.Image = My.Resources.trash_16
                            _c_.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            _c_.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            _c_.Header.ToolTipText = "Löschen der Ansätze der Position in diesem Blatt"

                            _c_.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            _c_.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            _c_.Width = 20
                            _c_.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            _c_.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                _c_.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                _c_.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            _c_.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            _c_.Level = 0
                            _c_.TabStop = True

                        Case "doz"
                            _c_.Header.Caption = "OZ"
                            _c_.Width = 50
                            _c_.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            _c_.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            _c_.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            _c_.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                _c_.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                _c_.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            _c_.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            _c_.Level = 0

                        Case "tex"
                            _c_.Header.Caption = "Kurztext"
                            _c_.Width = 200
                            _c_.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            _c_.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            _c_.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                _c_.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                _c_.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            _c_.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            _c_.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            _c_.MaxLength = 55
                            _c_.Level = 0

                        Case Else
                            ' Kept out of the column chooser as well, so OZ_ stays readable for
                            ' L_LOE_OZ but cannot be shown by the user.
                            _c_.Hidden = True
                            _c_.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                    End Select

                Next

            End With

            ' Sets the display order MAR, DOZ, TEX as positions 0, 1, 2, whatever the column order
            ' in dtOZ (MAR, OZ_, DOZ, TEX).
            Dim _visiblepos_ As Integer = 0

            e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = _visiblepos_
            _visiblepos_ += 1

            e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = _visiblepos_
            _visiblepos_ += 1

            e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = _visiblepos_
            _visiblepos_ += 1


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FEM As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try
        ' In zebra mode every band also gets the active-row colors, so the current row stands out
        ' from the alternating colors.
        If BAR_Global.ZEBRA_EIN Then
            Try
                For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In OZANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim FEM As New Fehlermeldung(st, ex, False)
                Exit Sub
            End Try
        End If


        ' The stored layout is loaded after the defaults, so a user's saved column settings take
        ' precedence over the values set above.
        If OZANZ.iBSLayoutVerwalten Then OZANZ.iBSLayoutLaden()
        iBSTranslateGrid(OZANZ)

    End Sub

    ''' <summary>
    ''' Flashes the button color for 100 ms so the press is visible, sets DollarStatus to -1, saves
    ''' the window settings and closes. The F7 and Escape keys also arrive here through
    ''' ProcessDialogKey.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click

        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        BAR_Global.DollarStatus = -1
        L_SETZE_VG()
        Me.Close()
        F7.BackColor = BAR_Global.F7_FARBE_H
    End Sub

    ''' <summary>
    ''' Also reached with the F12 key through ProcessDialogKey.
    ''' </summary>
    Private Sub F12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F12.Click

        L_LOE_OZ()

    End Sub

    ''' <summary>
    ''' Called from Load; sets up fonts, screen adjustment, connections, title, buttons, tooltips
    ''' and grid layout settings, then runs L_HOLE_VG and L_HOLE_OZ. The connections must be open
    ''' before those two run, because both query through cnnPGMKAIBS.
    ''' </summary>
    Public Sub L_START()
        KASOUT.START_INI()

        L_SCHRIST()

        ' Bildschirmanpassung (Auflösung)
        BAR_Subs.PALAB(Me)

        ' While StartMerker is True, tsm_NORM_Click and tsm_SCHRIST_CheckedChanged return at once.
        ' It is lowered again before L_HOLE_VG runs.
        StartMerker = True

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' A failed open sets DollarStatus to -999, and startup continues.
            BAR_Global.DollarStatus = -999
        End Try

        Me.Text = Me_Text
        Me.iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        ' The sheet number is handed over through BAR_Global.VerbindungsOffizier and cleared right
        ' after reading, so each value is used by one opening only.
        BLATT_NR = BAR_Global.VerbindungsOffizier
        BAR_Global.VerbindungsOffizier = ""

        Me.Text = Me_Text & " '" & BLATT_NR & "'"

        L_PB_ANZ("AUS", 0)

        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H

        F12.ForeColor = BAR_Global.F12_FARBE_V
        F12.BackColor = BAR_Global.F12_FARBE_H

        UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
        UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY
        ' Tooltips show only when both the global switch and the menu item are on; the global
        ' switch off also unchecks the item.
        If BAR_Global.TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
        End If

        ' Firm, program name, user and the layout name STANDARD identify which saved grid layout
        ' iBSLayoutLaden loads in OZANZ_InitializeLayout.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        StartMerker = False

        iBS_SetStatusText("")
        Me.Refresh()

        L_HOLE_VG()
        L_HOLE_OZ()

    End Sub

    ''' <summary>
    ''' Sets the font of each control in Me.Controls, which holds only the form's direct children.
    ''' Bold applies if the global setting is "Bold" or the menu item is checked. Regular applies if
    ''' the global setting is "Regular" and the item is unchecked. Any other case leaves fonts
    ''' unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        '+*/. LOAD SCHRIFTSTÄRKE AUS DEM PGM ---------------------------------/ 

        If BAR_Global.SCHRIST = "Bold" Then
            For Each l_control As Control In Me.Controls
                l_control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
        Else
            If tsm_SCHRIST.Checked = True Then
                For Each l_control As Control In Me.Controls
                    l_control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                Next
            Else
                If BAR_Global.SCHRIST = "Regular" Then
                    For Each l_control As Control In Me.Controls
                        l_control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    Next
                End If
            End If
        End If

    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        'Auswertung der Funktionstasten.
        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ' F7 and Escape both end the form through the F7 button. Returning True marks the key
            ' as handled, so the default dialog processing does not act on it as well.
            Me.F7.Focus()
            Me.F7.PerformClick()
            Return True
        End If

        If keyData = Keys.F12 Then
            Me.F12.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' An Enter key whose message LParam equals 20080415 is sent on as a Tab, moving focus to the
    ''' next control; any other Enter goes to the default handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean

        If keyData = Keys.Enter Then
            Dim lparam As IntPtr = msg.LParam

            If lparam.ToInt32 = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
    Private Function InitPGM() As Boolean

        Return True
    End Function

    ''' <summary>
    ''' Copies an integer field into a combo. Empty field text, which includes DBNull because its
    ''' ToString is empty, sets the combo to Nothing.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Shows 0 for an empty, DBNull or zero field, and the field value otherwise; for example 12.5
    ''' shows 12.5 and DBNull shows 0.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0.0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Empty, DBNull and 0 all leave the editor at Nothing, unlike DB2UNEDouble, which shows 0 in
    ''' those cases.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Same rules as DB2UNEInteger for Long fields: empty, DBNull and 0 give Nothing.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' The combo value is written as CInt, 0 included. With no value, the field gets DBNull when
    ''' ue_DBNull is True and ue_Wert otherwise.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nothing, empty text and 0 all count as no value and get DBNull or ue_Wert; for example
    ''' editor 0 with ue_DBNull False and ue_Wert 1.5 stores 1.5.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' The nonzero test uses CDbl but the stored value uses CInt, so 0.4 passes the test and is
    ''' stored as 0, and 2.5 is stored as 2 because CInt rounds half to even.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' Tested and stored with CLng, so a value that CLng rounds to 0, such as 0.4, is treated as no
    ''' value and gets DBNull or ue_Wert.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    Private Sub KABBP310_LostFocus(sender As Object, e As EventArgs) Handles MyBase.LostFocus

    End Sub

    Private Sub KABBP310_MouseLeave(sender As Object, e As EventArgs) Handles MyBase.MouseLeave

    End Sub

    ''' <summary>
    ''' All setup and data loading run inside Load, before the form is first shown, so the start
    ''' position chosen in L_HOLE_VG still applies.
    ''' </summary>
    Private Sub KABBP310_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        L_START()

        ' Form - Translation einrichten
        iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' "AUS" hides the bar. Any other ART resets it to 0, shows it with maximum V_MAX and step 1,
    ''' and uses themed colors or the UPB colors depending on BAR_Global.UPB_WiN.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Width = 250
            UPB.Maximum = V_MAX

            If BAR_Global.UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
                UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
            End If
            UPB.Step = 1
        End If

    End Sub

    ''' <summary>
    ''' Window position read from KAVOR in L_HOLE_VG; an X of 0 means the form is centered on screen
    ''' instead.
    ''' </summary>
    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100
    ''' <summary>
    ''' True during startup, when some handlers skip their work. KABBP310_Paint clears it on the
    ''' next paint if startup left it True.
    ''' </summary>
    Private StartMerker As Boolean = True
    Private WithEvents rechner1 As rechnen

    Private Sub L_HOLE_VG()

        ' Vorgaben aus der DB KAVOR laden.
        Dim daCmd As OdbcCommand = New OdbcCommand
        ' Reads this program's and user's KAVOR row and applies its DRVOR settings: window state,
        ' size, position, bold font and tooltips. Without a row, one is inserted with position
        ' 0/0, size 950x768 and not maximized, for L_SETZE_VG to update later. Any exception ends
        ' the method without a message.
        With daCmd
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
                daKAVOR.SelectCommand = daCmd
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                ' The command builder derives insert, update and delete commands from the select;
                ' the daKAVOR.Update call below and the one in L_SETZE_VG use them.
                Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cb.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
                Dim l_DRVOR As String = ""
                ' A zero return from this fill means no settings exist yet for this program and
                ' user.
                If daKAVOR.Fill(dtKAVOR) = 0 Then
                    ' The default DRVOR string is built key by key and stored with the program and
                    ' user names that the select filters on.
                    Dim drVOR As DataRow = dtKAVOR.NewRow
                    PutItemID(l_DRVOR, "X_POS", "0")
                    PutItemID(l_DRVOR, "Y_POS", "0")
                    PutItemID(l_DRVOR, "ME_X", "950")
                    PutItemID(l_DRVOR, "ME_Y", "768")
                    PutItemID(l_DRVOR, "MERKER_MAX", "F")
                    drVOR("DRVOR") = l_DRVOR
                    drVOR("PROGRAMM") = Me.Name
                    drVOR("BENUTZER") = AppVar.BENUTZER
                    dtKAVOR.Rows.Add(drVOR)
                    daKAVOR.Update(dtKAVOR)
                Else
                    l_DRVOR = dtKAVOR.Rows(0)("DRVOR")

                End If


                ' Gemerktes Form in X/Y - Lage verschieben.
                ' ------------------------------------
                ' Neu: Wenn das Fenster zu groß ist, Maximieren und die DB-Tabelle anpassen!
                ' -----------------
                If iBSStr(GetItemID(l_DRVOR, "MERKER_MAX")) = "T" Then
                    ' A maximized window keeps no position or size; those are only applied in the
                    ' normal state below.
                    Me.WindowState = FormWindowState.Maximized
                Else
                    ' A size below 200 in either direction falls back to its default, so a stored
                    ' 150x600 opens as 950x600; an exception while reading sets both to 950x768.
                    Dim l_width As Integer = 950
                    Dim l_heigth As Integer = 768
                    Try
                        l_width = iBSInt(GetItemID(l_DRVOR, "ME_X"))
                        l_heigth = iBSInt(GetItemID(l_DRVOR, "ME_Y"))

                        ' Mindestwert für Form-Aufzug
                        If l_width < 200 Then l_width = 950
                        If l_heigth < 200 Then l_heigth = 768

                    Catch ex As Exception
                        l_width = 950
                        l_heigth = 768
                    End Try

                    X_POS = iBSInt(GetItemID(l_DRVOR, "X_POS"))
                    Y_POS = iBSInt(GetItemID(l_DRVOR, "Y_POS"))
                    ' An X of 0, as in the inserted default row, centers the form instead of
                    ' applying the stored bounds.
                    If X_POS = 0 Then
                        Me.StartPosition = FormStartPosition.CenterScreen
                    Else
                        Me.SetDesktopBounds(X_POS, Y_POS, l_width, l_heigth)
                    End If
                End If

                ' Test, ob mehrere unterschiedliche Bildschirme an sind??
                Dim Screens() As Screen = Screen.AllScreens
                ' Test stays False unless some screen's right and bottom edges lie at or beyond
                ' the stored point.
                Dim Test As Boolean = False
                Dim Bildschirm As String = ""
                Dim ix, iy As Integer
                For Each scr As Screen In Screens
                    Bildschirm = Bildschirm + scr.DeviceName
                    ix = scr.Bounds.Right
                    iy = scr.Bounds.Bottom
                    ' Each screen is compared with its right and bottom edge in the virtual
                    ' desktop, and one fitting screen is enough. For example, with two screens
                    ' 1920 wide side by side, a stored X of 2500 fits the second screen.
                    If X_POS <= ix AndAlso Y_POS <= iy Then
                        Test = True
                        Exit For
                    End If
                Next

                'wenn ein oder mehrere Parameter nicht passen, dann Normieren
                If Test = False Then
                    ' No screen fits the stored point, so the window is normalized. StartMerker is
                    ' lowered around the click because tsm_NORM_Click returns at once while it is
                    ' True, then raised again for KABBP310_Paint to clear.
                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True
                End If

                '+*/. Schriftstärke
                If iBSStr(GL.UFModule.GetItemID(l_DRVOR, "tsm_SCHRIST")) = "" Then
                    ' An empty tsm_SCHRIST entry, as in a newly inserted row, means regular
                    ' weight; "T" checks the item and applies bold right away.
                    tsm_SCHRIST.Checked = False
                Else
                    If iBSStr(GL.UFModule.GetItemID(l_DRVOR, "tsm_SCHRIST")) = "T" Then
                        tsm_SCHRIST.Checked = True
                        L_SCHRIST()
                    Else
                        tsm_SCHRIST.Checked = False
                    End If
                End If

                '+*/. Tooltips anzeigen
                If iBSStr(GL.UFModule.GetItemID(l_DRVOR, "tsm_TT")) = "" Then
                    ' An empty tsm_TT entry turns tooltips on; only a value other than "T" turns
                    ' them off.
                    tsm_TT.Checked = True
                Else
                    If iBSStr(GL.UFModule.GetItemID(l_DRVOR, "tsm_TT")) = "T" Then
                        tsm_TT.Checked = True
                    Else
                        tsm_TT.Checked = False
                    End If
                End If

            Catch ex As Exception
                Exit Sub
            Finally
                daCmd.Dispose()
            End Try
        End With
    End Sub


    ''' <summary>
    ''' Writes size, position, the maximized flag, the tooltip and bold-font options back into the existing
    ''' KAVOR row. This expects the row that L_HOLE_VG creates. If the row is missing or the update
    ''' fails, the user sees an error box and nothing is saved.
    ''' </summary>
    Private Sub L_SETZE_VG()
        ' Vorgaben aus dem PGM werden in die DB KAVOR geschrieben.
        Dim daCmd As OdbcCommand = New OdbcCommand
        With daCmd
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
                daKAVOR.SelectCommand = daCmd
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cb.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)

                daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
                Dim l_DRVOR As String = ""

                ' Row 0 must exist, which L_HOLE_VG ensures on load; reading it is what throws
                ' into the error box when it does not.
                l_DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

                Dim drVOR As DataRow = dtKAVOR.Rows(0)

                ' MERKER_MAX "T" makes L_HOLE_VG maximize on the next opening; "F" makes it
                ' restore the position and size written below.
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(l_DRVOR, "MERKER_MAX", "T")
                Else
                    PutItemID(l_DRVOR, "MERKER_MAX", "F")
                End If

                ' Taken from the form's current Location, Width and Height; for example a 1000x700
                ' window at 100,50 stores X_POS 100, Y_POS 50, ME_X 1000, ME_Y 700.
                PutItemID(l_DRVOR, "X_POS", CStr(Me.Location.X))
                PutItemID(l_DRVOR, "Y_POS", CStr(Me.Location.Y))
                PutItemID(l_DRVOR, "ME_X", CStr(Me.Width))
                PutItemID(l_DRVOR, "ME_Y", CStr(Me.Height))

                If tsm_TT.Checked Then
                    PutItemID(l_DRVOR, "tsm_TT", "T")
                Else
                    PutItemID(l_DRVOR, "tsm_TT", "F")
                End If

                If tsm_SCHRIST.Checked Then
                    PutItemID(l_DRVOR, "tsm_SCHRIST", "T")
                Else
                    PutItemID(l_DRVOR, "tsm_SCHRIST", "F")
                End If

                drVOR("DRVOR") = l_DRVOR


                drVOR("PROGRAMM") = Me.Name
                drVOR("BENUTZER") = AppVar.BENUTZER

                ' Writes the changed row through the update command generated by the command
                ' builder.
                daKAVOR.Update(dtKAVOR)

            Catch ex As Exception
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Schreiben der KABBP310")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                Exit Sub
            Finally
                daCmd.Dispose()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Runs whenever the form closes, so settings are saved even when the form is closed from the
    ''' title bar; after a close through F7 they are written a second time. The connections are
    ''' closed last, after L_SETZE_VG has used cnnPGMKAIBS.
    ''' </summary>
    Private Sub KABBP310_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H
        L_SETZE_VG()
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KABBP310_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub KABBP310_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' Puts the cursor into the first row's TEX cell in edit mode. If the grid has no rows, Rows(0)
    ''' throws and the exception is ignored.
    ''' </summary>
    Private Sub KABBP310_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            OZANZ.Focus()
            OZANZ.Rows(0).Cells("TEX").Activated = True
            OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
        Catch ex As Exception

        End Try


    End Sub

    Private Sub KABBP310_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Only the first paint while StartMerker is True does anything: it lowers the flag so the
        ' guarded handlers respond from then on.
        If StartMerker = False Then Exit Sub

        StartMerker = False

    End Sub

    ''' <summary>
    ''' Sheet number for this opening, set in L_START. It filters the KABMED select and delete and
    ''' appears in the title and messages.
    ''' </summary>
    Dim BLATT_NR As String = ""

#Region "TOOLBAR - FUNKTIONEN"

    Private Sub cnm218_Rechner_Click(sender As System.Object, e As System.EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As System.Object, e As System.EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' The remote maintenance entry reuses the tsm_FAVI handler.
    ''' </summary>
    Private Sub tsmFernwartung_Click(sender As System.Object, e As System.EventArgs) Handles tsmFernwartung.Click
        tsm_FAVI.PerformClick()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click

        Me.Close()

    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click

        BAR_Subs.RECHNER()

    End Sub

    Private Sub tsbHardCopy_Click(sender As System.Object, e As System.EventArgs) Handles tsbHardCopy.Click

        HardCopy(Me)

    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click

        ' The toolbar button shares the menu item's handler, including its StartMerker guard.
        tsm_NORM.PerformClick()

    End Sub

    ''' <summary>
    ''' Resets to a 750x500 normal window at 0,0 and saves it at once through L_SETZE_VG. Ignored
    ''' while StartMerker is True; L_HOLE_VG lowers the flag around its own call.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        If StartMerker = True Then Exit Sub

        X_POS = 0
        Y_POS = 0
        Me.Width = 750
        Me.Height = 500
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Enables tooltips exactly when the item is checked, then reopens the Options drop-down so
    ''' more options can be switched without reopening the menu.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click

        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        ' Optionen Popup wieder anzeigen!
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reads the shared KAVOR row with PROGRAMM "GLOBAL" and BENUTZER "ALLE", then opens ANZINFO.
    ''' Without that row a warning is shown and no window opens. A query exception is ignored and
    ''' the window still opens.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Dim daCmd As New Odbc.OdbcCommand
        With daCmd
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                .CommandType = CommandType.Text
                daKAVOR.SelectCommand = daCmd
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim l_DRVOR As String = ""

                If dtKAVOR.Rows.Count = 0 Then
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                    PutItemID(BAR_Global.ASKText, "T1", "")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End If

                l_DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                ' PROGRAMM_INFO is the trimmed INFO entry followed by a backslash and the literal
                ' "????".
                BAR_Global.PROGRAMM_INFO = iBSStr(GetItemID(l_DRVOR, "INFO")).Trim & "\" & "????"

            Catch ex As Exception

            Finally
                daCmd.Dispose()
            End Try
        End With

        ' As an owned form, ANZINFO stays in front of this form and is minimized and closed
        ' together with it.
        Dim ANZ As ANZINFO = New ANZINFO
        Me.AddOwnedForm(ANZ)
        ANZ.ShowInTaskbar = True
        ANZ.Text = Me.Text

        Try
            ANZ.Show()
            ANZ.Activate()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FEM As New Fehlermeldung(st, ex, False)
        End Try

    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click

        KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        ' Ignored during startup. Afterwards each change reapplies fonts through L_SCHRIST and
        ' reopens the Options drop-down.
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        ' Optionen Popup wieder anzeigen!
        tsm_OPTIONEN.ShowDropDown()

    End Sub

#End Region

#Region "LINKSKLICK"


    ''' <summary>
    ''' Hover highlight: bold font in the BAR_Global.FTAfx family and FTAbs color, with focus moved
    ''' to the button; MouseLeave restores FTAbi and FTAf0.
    ''' </summary>
    Private Sub F7_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.MouseEnter

        Me.F7.ForeColor = BAR_Global.FTAbs
        Me.F7.Font = New System.Drawing.Font(BAR_Global.FTAfx, 8, System.Drawing.FontStyle.Bold)
        Me.F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.MouseLeave

        Me.F7.ForeColor = BAR_Global.FTAbi
        Me.F7.Font = BAR_Global.FTAf0
    End Sub
    ''' <summary>
    ''' Same hover highlight for F12, undone by F12_MouseLeave.
    ''' </summary>
    Private Sub F12_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F12.MouseEnter

        Me.F12.ForeColor = BAR_Global.FTAbs
        Me.F12.Font = New System.Drawing.Font(BAR_Global.FTAfx, 8, System.Drawing.FontStyle.Bold)
        Me.F12.Focus()
    End Sub
    Private Sub F12_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F12.MouseLeave

        Me.F12.ForeColor = BAR_Global.FTAbi
        Me.F12.Font = BAR_Global.FTAf0
    End Sub

#End Region

End Class
