' Lists the trades of the current project in the grid GWANZ and lets the user mark which ones to
' print. L_HOLE_PG reads the distinct trades from KABGOZ joined to KASGEW into dtKABGOZ. It copies
' them into a fresh five-column table and binds that table to the grid, which raises
' GWANZ_InitializeLayout to style and order the columns. The DRU flag is then changed row by row
' by click or Space, or all at once by the B_GW button and the tsm_GW_VOR menu item. B_GWMerker,
' shared by these handlers, holds the bulk action the button performs next: "+" checks all rows,
' "-" unchecks them.
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_HOLE_PG()
        ' Holen aller Positionsgewerke
        DollarStatus = 0
        ' Declared outside the Try, so the binding after End Try still runs when the query throws;
        ' the grid then gets a table with no rows.
        Dim DTP As New DataTable
        Dim CMD As New Odbc.OdbcCommand
        CMD.Parameters.Clear()
        Dim CMD_UPD As New Odbc.OdbcCommand
        CMD_UPD.Parameters.Clear()
        Try
            CMD_UPD.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, not by name, so the five parameters below
            ' must stay in placeholder order: company for KABGOZ, company for KASGEW, project,
            ' sub, type. DISTINCT gives one row per trade number and name. ORDER BY fixes both the
            ' row order and which trade counts as first in the loop below.
            CMD_UPD.CommandText = "SELECT DISTINCT KABGOZ.GEWERK,KASGEW.BEZ1 FROM KABGOZ,KASGEW" _
                                    & " WHERE KABGOZ.FIRMA = ? AND KASGEW.FIRMA = ?" _
                                    & " AND KABGOZ.PROJEKT = ? AND KABGOZ.SUB = ? " _
                                    & " AND KASGEW.TYP = ? AND KASGEW.NUMMER = KABGOZ.GEWERK" _
                                    & " ORDER BY KABGOZ.GEWERK"

            ' Both parameters are named FIRMA but carry different values, PR_FIRMA for the project
            ' rows and GW_FIRMA for the trade master; only their position decides which ? each one
            ' fills.
            CMD_UPD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CMD_UPD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GW_FIRMA
            CMD_UPD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' SUB is fixed at 0 and TYP at "P", so only sub 0 of the project is read, joined to
            ' master entries of type P.
            CMD_UPD.Parameters.Add("SUB", Odbc.OdbcType.Int).Value = 0
            CMD_UPD.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "P"
            CMD_UPD.CommandType = CommandType.Text
            daKABGOZ.SelectCommand = CMD_UPD
            ' A new table on each call keeps rows of an earlier load from piling up in dtKABGOZ.
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
            ' With no trades, the user is told to pick a master trade, the grid is left without a
            ' data source, and the method returns before DTP is bound.
            If dtKABGOZ.Rows.Count = 0 Then
                ' ASKText is rebuilt item by item: T0 holds the message and B0 the only button
                ' caption, and every other text and button slot is set empty.
                ASKText = ""
                PutItemID(ASKText, "T0", "Für dieses Projekt sind noch keine Gewerke definiert worden!" & vbCrLf & vbCrLf & _
                                          "Wählen Sie jetzt ein Stammgewerk aus und markieren Sie die zugehörigen Positionen.")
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
                GWANZ.DataSource = Nothing
                ' Setting -1 after ASK returns means this branch ends with -1 whatever the dialog
                ' left in DollarStatus.
                DollarStatus = -1
                Exit Sub
            End If

            ' The column keys must match those used in GWANZ_InitializeLayout and the handlers.
            ' POS and BIE get no value in the loop and serve only as button columns.
            DTP.Columns.Add("DRU", GetType(Boolean))
            DTP.Columns.Add("GNR", GetType(String))
            DTP.Columns.Add("BEZ", GetType(String))
            DTP.Columns.Add("POS", GetType(String))
            DTP.Columns.Add("BIE", GetType(String))

            ' The menu item gives the start value of every DRU flag, and the button is set to
            ' offer the opposite bulk action. All rows checked means del_16 and "-", so the next
            ' click unchecks them; otherwise opts_16 and "+".
            Dim Drucken As Boolean = False
            If tsm_GW_VOR.Checked Then
                Drucken = True
                B_GW.Image = My.Resources.del_16
                B_GWMerker = "-"
            Else
                B_GW.Image = My.Resources.opts_16
                B_GWMerker = "+"
            End If

            Dim GewerkNR, GewerkBZ As String
            GewerkNR = "" : GewerkBZ = ""

            For Each drw As DataRow In dtKABGOZ.Rows
                GewerkNR = iBSStr(drw.Item("GEWERK")).Trim
                GewerkBZ = iBSStr(drw.Item("BEZ1")).Trim
                ' Rows.Add fills columns by position, so the three values go to DRU, GNR and BEZ
                ' while POS and BIE stay DBNull.
                DTP.Rows.Add(Drucken, GewerkNR, GewerkBZ)

                ' Picks the current trade. With GEWERK_NR empty, the first row in number order
                ' becomes current. If GEWERK_NR is among the rows, only its name is refreshed. A
                ' number not found keeps both values. Example: rows 010 and 020 with GEWERK_NR ""
                ' give "010"; with GEWERK_NR "020" only GEWERK_BZ takes row 020's name.
                If GEWERK_NR = "" Then
                    GEWERK_NR = GewerkNR
                    GEWERK_BZ = GewerkBZ
                ElseIf GEWERK_NR = GewerkNR Then
                    GEWERK_BZ = GewerkBZ
                End If
            Next

        Catch ex As Exception
            ' The error is handed to Fehlermeldung with the current stack trace, and the method
            ' then goes on to bind DTP as it stands.
            Dim myST As New StackTrace()
            Dim FM As New Fehlermeldung(myST, ex, False, "")
        Finally
            CMD_UPD.Dispose()
            CMD.Dispose()
        End Try
        ' Clearing the source first makes the grid rebind the new table, which raises
        ' GWANZ_InitializeLayout for its columns.
        GWANZ.DataSource = Nothing
        GWANZ.DataSource = DTP
        GWANZ.Show()
    End Sub

    ''' <summary>
    ''' The action follows B_GWMerker, not the current flags: "+" checks every row and "-" unchecks
    ''' every row. Marker and image then flip, so the next click does the reverse. Only DRU changes
    ''' here; the row selection and colour set by single clicks stay as they were.
    ''' </summary>
    Private Sub B_GW_Click(sender As Object, e As EventArgs) Handles B_GW.Click
        For Each row As UltraGridRow In GWANZ.Rows
            If B_GWMerker = "+" Then
                row.Cells("DRU").Value = True
            Else
                row.Cells("DRU").Value = False
            End If
        Next
        If B_GWMerker = "+" Then
            B_GW.Image = My.Resources.del_16
            B_GWMerker = "-"
        Else
            B_GW.Image = My.Resources.opts_16
            B_GWMerker = "+"
        End If
    End Sub

    Private Sub GWANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GWANZ.KeyDown
        Select Case e.KeyValue
            ' Enter moves to the next cell as Tab would.
            Case Keys.Enter
                ' Handled = True verhindert beep
                Me.GWANZ.PerformAction(UltraGridAction.NextCellByTab, True, True)
                e.Handled = True
            Case Keys.End
            ' Space flips DRU with selection and row colour, as a click does, and moves on to the
            ' next cell. Unlike a click, it leaves the bidders unloaded.
            Case Keys.Space
                If GWANZ.ActiveRow IsNot Nothing Then
                    If GWANZ.ActiveRow.Cells("DRU").Value = True Then
                        GWANZ.ActiveRow.Cells("DRU").Value = False
                        GWANZ.ActiveRow.Selected = False
                        GWANZ.ActiveRow.Appearance.BackColor = POANZ_FARBE_H1
                    Else
                        GWANZ.ActiveRow.Cells("DRU").Value = True
                        GWANZ.ActiveRow.Selected = True
                        GWANZ.ActiveRow.Appearance.BackColor = Color.Aqua
                    End If
                End If
                Me.GWANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' A click in any cell of a row flips that row's print flag, selection and colour; while
    ''' StartMerker is set, clicks are ignored. Checking a row also loads the bidders through
    ''' L_HOLE_BI when CB_GW_BIE is ticked; unchecking never reloads them.
    ''' </summary>
    Private Sub GWANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles GWANZ.ClickCell
        If StartMerker Then Exit Sub
        If GWANZ.ActiveRow Is Nothing Then Exit Sub

        If GWANZ.ActiveRow.Cells("DRU").Value = True Then
            GWANZ.ActiveRow.Cells("DRU").Value = False
            GWANZ.ActiveRow.Selected = False
            ' Unchecked rows go back to POANZ_FARBE_H1, the back colour also given to the grid in
            ' GWANZ_InitializeLayout; checked rows show in aqua.
            GWANZ.ActiveRow.Appearance.BackColor = POANZ_FARBE_H1
        Else
            GWANZ.ActiveRow.Cells("DRU").Value = True
            GWANZ.ActiveRow.Selected = True
            GWANZ.ActiveRow.Appearance.BackColor = Color.Aqua
            If CB_GW_BIE.Checked Then L_HOLE_BI()
        End If
    End Sub

    ''' <summary>
    ''' Runs when L_HOLE_PG binds a new table. Each of DRU, GNR, BEZ, POS and BIE is looked up by
    ''' key, so a missing column throws into the Catch below.
    ''' </summary>
    Private Sub GWANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles GWANZ.InitializeLayout
        ' With ZEBRA_EIN the shared helper sets alternating row colours; without it, borders are
        ' solid and each column gets its own colours in the loop below.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(GWANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            GWANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            GWANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            GWANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        MyBase.iBS_SetStatusText("Aufbereiten Projektgewerkeanzeige...")
        ' Refresh paints the status text before the layout work starts.
        Refresh()

        Try
            ' All columns go into one group T1 on a single level with the group header hidden, so
            ' the grid shows one flat header row.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False

                ' gruppieren
                .Groups.Add("T1")
                ' sortieren
                .Override.HeaderClickAction = HeaderClickAction.SortSingle

                e.Layout.GroupByBox.Hidden = True

                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                e.Layout.Override.RowSelectors = DefaultableBoolean.False

                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = HeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                e.Layout.Override.MaxSelectedRows = 1000
                e.Layout.Override.ShowInkButton = ShowInkButton.Never

                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                e.Layout.Override.CellClickAction = CellClickAction.CellSelect

                GWANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                GWANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                GWANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                ' mouse over
                GWANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                GWANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                GWANZ.DisplayLayout.Override.DefaultRowHeight = 25
                ' Spalten positionieren
                .Columns("DRU").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                ' The styles set here are not reset in the loop below, so DRU stays a check box
                ' and POS and BIE stay buttons.
                .Columns("DRU").Group = .Groups("T1")
                .Columns("DRU").Level = 0
                .Columns("POS").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                .Columns("POS").Group = .Groups("T1")
                .Columns("POS").Level = 0
                .Columns("BIE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                .Columns("BIE").Group = .Groups("T1")
                .Columns("BIE").Level = 0

                For Each column As UltraGridColumn In .Columns
                    With column
                        ' Every column starts as NoEdit, and the dru, pos and bie cases raise it
                        ' to AllowEdit. Only the check box and the two buttons react to input,
                        ' while number and name stay read-only. Keys are lowered before matching,
                        ' and any column outside the five keys is hidden.
                        .CellActivation = Activation.NoEdit

                        .Group = e.Layout.Bands(0).Groups("T1")
                        Select Case .Key.ToLower
                            Case "dru"
                                .Header.Caption = ""
                                .Header.Appearance.Image = My.Resources.print_32
                                .Header.Appearance.ImageHAlign = HAlign.Center
                                .Header.ToolTipText = "Aktiviert: Dieses Gewerk wird gedruckt."

                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.FontData.Bold = DefaultableBoolean.True
                                .Width = 20
                                .CellActivation = Activation.AllowEdit
                                .CellAppearance.TextHAlign = HAlign.Left
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = TLANZ_FARBE_V
                                    .CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .TabStop = True
                            Case "gnr"
                                .Header.Caption = "Nummer"
                                .Width = 70
                                .Header.Appearance.TextHAlign = HAlign.Left
                                .Header.ToolTipText = "Zur Änderung: Rechtsklick"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Left
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = POANZ_FARBE_V1
                                    .CellAppearance.BackColor = POANZ_FARBE_H1
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                            Case "bez"
                                .Header.Caption = "Gewerke"
                                .Width = 200
                                .Header.Appearance.TextHAlign = HAlign.Left
                                .Header.ToolTipText = "Zur Änderung: Rechtsklick"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = HAlign.Left
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = POANZ_FARBE_V1
                                    .CellAppearance.BackColor = POANZ_FARBE_H1
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                            Case "pos"
                                .Header.Caption = ""
                                .Header.Appearance.Image = My.Resources.forwd_16
                                .Header.Appearance.ImageHAlign = HAlign.Center
                                .Header.ToolTipText = "Klick: Anzeige der Positionen für dieses Gewerkes."

                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.FontData.Bold = DefaultableBoolean.True

                                .CellButtonAppearance.ImageHAlign = HAlign.Center
                                .CellButtonAppearance.Image = My.Resources.forwd_16

                                .Width = 20
                                .CellActivation = Activation.AllowEdit
                                .CellAppearance.TextHAlign = HAlign.Left
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = TLANZ_FARBE_V
                                    .CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .TabStop = True
                            Case "bie"
                                .Header.Caption = ""
                                .Header.Appearance.Image = My.Resources.back_16
                                .Header.Appearance.ImageHAlign = HAlign.Center
                                .Header.ToolTipText = "Klick: Anzeige der Bieter für dieses Gewerkes."

                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.FontData.Bold = DefaultableBoolean.True

                                .CellButtonAppearance.ImageHAlign = HAlign.Center
                                .CellButtonAppearance.Image = My.Resources.back_16

                                .Width = 20
                                .CellActivation = Activation.AllowEdit
                                .CellAppearance.TextHAlign = HAlign.Left
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = TLANZ_FARBE_V
                                    .CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .TabStop = True

                            Case Else
                                .Hidden = True
                        End Select

                    End With
                Next

                ' Visible positions 0 to 4 fix the order as flag, number, name, positions button,
                ' bidders button.
                Dim POS As Integer = 0
                e.Layout.Bands(0).Columns("DRU").Header.VisiblePosition = POS
                POS = POS + 1
                e.Layout.Bands(0).Columns("GNR").Header.VisiblePosition = POS
                POS = POS + 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = POS
                POS = POS + 1
                e.Layout.Bands(0).Columns("POS").Header.VisiblePosition = POS
                POS = POS + 1
                e.Layout.Bands(0).Columns("BIE").Header.VisiblePosition = POS
                POS = POS + 1
            End With

        Catch ex As Exception
            Dim myST As New StackTrace()
            Dim FM As New Fehlermeldung(myST, ex, False, "")
            ' Leaving here skips the translation and the clearing of the status text, so the
            ' status line keeps its message.
            Exit Sub
        End Try
        ' Translation runs after all captions and tooltips above are set, so it works on the final
        ' header texts.
        iBSTranslate.iBSTranslateGrid(GWANZ)
        MyBase.iBS_SetStatusText("")
    End Sub

    ''' <summary>
    ''' Sets every DRU flag to the menu item's Checked state as it stands when the handler runs and
    ''' brings the button in line, as L_HOLE_PG does on loading. ShowDropDown reopens the options
    ''' menu, so the user can go on setting options.
    ''' </summary>
    Private Sub tsm_GW_VOR_Click(sender As Object, e As EventArgs) Handles tsm_GW_VOR.Click

        For Each row As UltraGridRow In GWANZ.Rows
            If tsm_GW_VOR.Checked Then
                row.Cells("DRU").Value = True
            Else
                row.Cells("DRU").Value = False
            End If
        Next
        If tsm_GW_VOR.Checked Then
            B_GW.Image = My.Resources.del_16
            B_GWMerker = "-"
        Else
            B_GW.Image = My.Resources.opts_16
            B_GWMerker = "+"
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Only reopens the options menu; nothing in the grid changes.
    ''' </summary>
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click

        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Only reopens the options menu, like the handler for tsm_ENDE.
    ''' </summary>
    Private Sub tsm_KEISEI_Click(sender As Object, e As EventArgs) Handles tsm_KEISEI.Click

        tsm_OPTIONEN.ShowDropDown()
    End Sub
End Class
