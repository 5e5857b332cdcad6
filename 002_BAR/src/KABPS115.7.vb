' Reads a cost factor for a calculation type from the KABKOA table, sets up the OZANZ position
' grid, and sizes its font to the row height. It also lets the user pick an address ident through
' one of two dialogs. The row height in ozanz_zh is shared: the resize handler updates it, the
' layout handler uses it as the default row height, and L_OZANZ_FONT maps it to a font size. The
' layout handler builds the bidder columns from the parallel arrays anz_tab and anz_bez, which
' must be filled before the grid's layout is initialised.
Imports System.Math


Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL


Partial Public Class KABPS115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Verbindungsstrukturen initialisieren

    ' Schutzvariable

    'Positionslistenanzeige



    'Positionsanzeige


    Private Sub L_LESE_KA(ByRef _kanr As String, ByRef _brfak As Decimal)
        ' The factor stays 1 when no KABKOA row matches, or when the query fails before a value is
        ' assigned, because the catch block does not reset it.
        _brfak = 1
        ' Kalkulationsart lesen
        Dim objCmd As New OdbcCommand
        objCmd.Parameters.Clear()

        Try
            objCmd.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, not by parameter name, so the four Add
            ' calls below must stay in the same order as the placeholders.
            objCmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ?  AND NUMMER = ?"
            objCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            objCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            objCmd.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            objCmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _kanr
            objCmd.CommandType = CommandType.Text
            ' The shared adapter gets this command, and dtKABKOA is replaced with a new table, so
            ' after the call it holds only the rows of this lookup.
            daKABKOA.SelectCommand = objCmd
            dtKABKOA = New DataTable
            dtKABKOA.Clear()
            daKABKOA.Fill(dtKABKOA)
            ' Exit Sub inside the Try still runs the Finally block, so the command is disposed on
            ' this path too.
            If dtKABKOA.Rows.Count = 0 Then Exit Sub
            ' Only the first matching row is used. For ART "S" the factor is ZFAK times ML,
            ' rounded to 8 decimals away from zero: ZFAK 0.333333333 and ML 3 give 0.999999999,
            ' which rounds to 1.00000000. Any other ART uses ZFAK alone.
            If dtKABKOA.Rows(0).Item("ART") = "S" Then
                _brfak = Decimal.Round(iBSDec(dtKABKOA.Rows(0).Item("ZFAK")) * iBSDec(dtKABKOA.Rows(0).Item("ML")), 8, MidpointRounding.AwayFromZero)
            Else
                _brfak = iBSDec(dtKABKOA.Rows(0).Item("ZFAK"))
            End If
        Catch exSQL As Exception
            ' The error is passed with a stack trace to Fehlermeldung, and the method returns
            ' normally with _brfak at whatever value it had reached.
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, exSQL)
        Finally
            objCmd.Dispose()
        End Try

    End Sub
    
    Private Sub OZANZ_AfterRowResize(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles OZANZ.AfterRowResize

        ' While StartMerker is True, resize events are ignored, so ozanz_zh and the font size are
        ' left alone.
        If StartMerker = True Then
            Exit Sub
        End If
        ' With synchronized row sizing all rows share one height, so the resized row's height
        ' stands for every row.
        ozanz_zh = iBSInt(e.Row.Height)
        ' The new height is shown in the status bar and then drives the automatic font size.
        Me.iBS_SetStatusText(ozanz_zh)
        L_OZANZ_FONT()
    End Sub
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

        Dim band As UltraGridBand
        Dim _x As Integer

        ' The grid stays hidden while its whole layout is rebuilt and is shown again at the end of
        ' this handler.
        OZANZ.Hide()
        ' With zebra colouring on, colours come from the iBSuGrid_InitFarben helper. Otherwise,
        ' solid cell and row borders are set here, and the per-column colours below apply.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            OZANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        Me.iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        Me.Refresh()
        Try
            band = e.Layout.Bands(0)
            ' Configure the group's appearance and text.
            band.Override.HeaderClickAction = HeaderClickAction.ExternalSortSingle
            band.Override.HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            ' There is one hidden group "T1" with a single level. Every column is put into it at
            ' level 0 below, so the grouping does not show on screen.
            band.LevelCount = 1
            band.Groups.Clear()
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default

            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

            e.Layout.Override.MaxSelectedCells = 10000
            e.Layout.Override.ShowInkButton = ShowInkButton.Always
            ' Synchronized row sizing gives all rows the same height, which the AfterRowResize
            ' handler relies on.
            e.Layout.Override.RowSizing = RowSizing.Sychronized
            e.Layout.Override.CellMultiLine = DefaultableBoolean.True ' Wert zeilenübergreifend anzeigen

            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            e.Layout.Override.SelectTypeCell = SelectType.Extended
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.None

            e.Layout.Override.CellClickAction = CellClickAction.CellSelect

            ' Using ozanz_zh as the default height carries a height the user set earlier into the
            ' rebuilt layout.
            OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

            ' The first checked size entry wins. If none of 9 to 12 is checked, the size falls
            ' back to 8 points.
            If tsm_09.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            ' Every column is disabled, so no cell can be activated or edited; only cell selection
            ' by clicking remains.
            For Each col As UltraGridColumn In band.Columns
                col.CellActivation = Activation.Disabled
                col.Group = band.Groups("T1")

                Select Case col.Key.ToLower
                    Case "doz" ' POSITION
                        col.Header.Caption = "Position"
                        col.Width = 70
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.ToolTipText = "Zur Übernahme eines Bieters klicken Sie auf die entsprechende Spalte"
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    Case "tex" ' KURZTEXT
                        col.Header.Caption = "Kurztext"
                        col.Width = 180
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.ToolTipText = "Zur Übernahme eines Bieters klicken Sie auf die entsprechende Spalte"
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    Case "lvm" ' MENGE
                        col.Header.Caption = "Menge ME"
                        col.Width = 70
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.ToolTipText = "Zur Übernahme eines Bieters klicken Sie auf die entsprechende Spalte"
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    Case "ep_" ' Einheitspreis
                        ' If none of the four EP options is checked, the column keeps the caption
                        ' it already had.
                        If tsm_EP_EP.Checked = True Then
                            col.Header.Caption = "EP €"
                        ElseIf tsm_EP_LO.Checked = True Then
                            col.Header.Caption = "Lohn €"
                        ElseIf tsm_EP_MA.Checked = True Then
                            col.Header.Caption = "Stoff €"
                        ElseIf tsm_EP_KO.Checked = True Then
                            col.Header.Caption = "EP [Kosten] €"
                        End If
                        col.Width = 55
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.ToolTipText = "Zur Übernahme eines Bieters klicken Sie auf die entsprechende Spalte"
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    Case "mit" ' Mittelpreis
                        ' The same column shows either the ideal-bidder value or the mean price,
                        ' depending on the menu option.
                        If tsm_ANZ_IB.Checked = True Then
                            col.Header.Caption = "Idealer Bieter"
                        Else
                            col.Header.Caption = "Mittelpreis"
                        End If
                        col.Width = 55
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.ToolTipText = "Zur Übernahme eines Bieters klicken Sie auf die entsprechende Spalte"
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    ' These columns stay in the data but are never displayed.
                    Case "oz_", "lvn"
                        col.Hidden = True
                End Select
                ' anz_tab holds bidder numbers, and anz_bez holds their captions at the same
                ' index. The scan stops at the first 0. For example, anz_tab = {12, 7, 0} styles
                ' columns "12" and "7" with anz_bez(0) and anz_bez(1). Negative entries are
                ' skipped without ending the scan. Without a 0 earlier, anz_tab needs at least 101
                ' elements.
                For _x = 0 To 100
                    If anz_tab(_x) = 0 Then
                        Exit For
                    End If
                    If anz_tab(_x) > 0 Then
                        Select Case col.Key.ToLower
                            Case CStr(anz_tab(_x))
                                col.Header.Caption = anz_bez(_x)
                                col.Width = 55
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Right
                                col.CellAppearance.TextVAlign = VAlign.Middle
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False
                                col.Level = 0
                        End Select
                    End If
                Next
            Next
            ' The five fixed columns take visible positions 0 to 4 in this order. The bidder
            ' columns follow them.
            _x = 0
            e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = _x
            _x = _x + 1
            e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = _x
            _x = _x + 1
            e.Layout.Bands(0).Columns("LVM").Header.VisiblePosition = _x
            _x = _x + 1
            e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = _x
            _x = _x + 1
            e.Layout.Bands(0).Columns("MIT").Header.VisiblePosition = _x
            _x = _x + 1

        Catch Ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, Ex)
            Exit Sub
        End Try

        ' Aktive Zeile hervorheben
        Try
            ' The band variable is reused here to give the active row the same colours in every
            ' band.
            For Each band In OZANZ.DisplayLayout.Bands
                With band.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next band
        Catch EX As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, EX)
            Exit Sub
        End Try

        Me.iBS_SetStatusText("")
        Me.Refresh()
        ' Spaltenübersetzung aktualisieren
        iBSTranslateGrid(OZANZ)
        OZANZ.Show()

    End Sub


    Private Sub L_OZANZ_FONT()
        ' Unless automatic font sizing is switched on, the size chosen from the menu is kept.
        If tsm_FAUTO.Checked = False Then
            Exit Sub
        End If
        ' The thresholds are strict: above 120 gives 14 points, above 100 gives 12, above 80 gives
        ' 11, above 70 gives 10, above 55 gives 9, and anything else gives 8. For example, a
        ' height of 100 gives 11 points, and 56 gives 9.
        If ozanz_zh > 120 Then
            OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 14
            Exit Sub
        End If
        If ozanz_zh > 100 Then
            OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Exit Sub
        End If
        If ozanz_zh > 80 Then
            OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            Exit Sub
        End If
        If ozanz_zh > 70 Then
            OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            Exit Sub
        End If
        If ozanz_zh > 55 Then
            OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            Exit Sub
        End If
        OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
    End Sub


    ''' <summary>
    ''' _ident is written only when a selection comes back. A cancelled or failed address dialog
    ''' leaves the caller's value unchanged.
    ''' </summary>
    Private Sub L_GLADRES(ByRef _ident As Integer)
        'Adresse auswählen
        If VerboteneVarianten.IndexOf("002") < 0 Then
            Me.iBS_SetStatusText("Aufrufen der Adressverwaltung aktiv...")
            Dim frmTGLADRES As GLADRESSEN = Nothing
            Try
                frmTGLADRES = New GLADRESSEN
                frmTGLADRES.EinMitRueckgabe = True
                frmTGLADRES.EinReiter = ""
                If frmTGLADRES.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' The ident is taken from the first item of the row the dialog returns, and
                    ' only when the dialog closes with OK.
                    _ident = iBSInt(frmTGLADRES.RueckdrGLADRES.ItemArray(0))
                End If
            Catch EX As Exception
                Dim st As New StackTrace()
                Dim fm As New Fehlermeldung(st, EX)
            Finally
                ' The dialog is closed and disposed on every path, including after an exception.
                If Not frmTGLADRES Is Nothing Then
                    frmTGLADRES.Close()
                    frmTGLADRES.Dispose()
                End If
            End Try
        Else
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim TPAsuch As New PASUCH
            TPAsuch.ShowInTaskbar = False
            Try
                ' This form is disabled while the search dialog is open. The Finally block enables
                ' it again even if the dialog fails.
                Me.Enabled = False
                TPAsuch.ShowDialog()
                TPAsuch.Dispose()
            Catch EX As Exception
                Dim st As New StackTrace()
                Dim fm As New Fehlermeldung(st, EX)
                ' On an exception the method returns before DollarStatus is read, so _ident keeps
                ' its previous value.
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
            ' The ident is taken from the shared DollarStatus and then reset to 0, so a later call
            ' cannot pick up the same value again.
            _ident = DollarStatus
            DollarStatus = 0
        End If

    End Sub


End Class
