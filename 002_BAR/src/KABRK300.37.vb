' Configures the KTANZ and KZANZ grids, loads GLZB rows into the ZBANZ grid, and handles keyboard
' navigation and selection in ZBANZ. Both grid setup handlers follow the same order: colours, one
' group "T1", layout options, per-column setup, column order, active-row colours, then loading a
' stored layout and translating the grid. L_HOLE_ZB first reads a FISTAMM settings row that can
' redirect the lookup to firm 0 and another group, then queries GLZB, then binds a DataView.
' Picking a row in KZANZ writes its KEY into RDANZ. Pressing Enter in ZBANZ copies the chosen
' value into ZB, re-activates that row in the grid and moves focus to CB_P13.
Imports System.Data.Odbc
Imports iBSalturl
Imports System.Drawing          'Color
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Runtime.InteropServices
Imports Vorgabe.Vorgabe
Imports GL


Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Grid"

#Region "KTANZ"
    ''' <summary>
    ''' Runs when KTANZ gets a data source; it shows only the NUMMER and BEZ columns, and every
    ''' other column stays hidden.
    ''' </summary>
    Private Sub KTANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles KTANZ.InitializeLayout

        ' Refresh repaints the form so the status text is visible while the layout work below
        ' runs.
        MyBase.iBS_SetStatusText("Aufbereiten Projektanzeige...")
        Me.Refresh()
        ' With ZEBRA_EIN, grid colours come from BAR_Subs.iBSuGrid_InitFarben using the V1/H1 and
        ' V3/H3 pairs; otherwise solid borders are set here and each visible column gets
        ' OZANZ_FARBE colours in the loop below.
        If ZEBRA_EIN Then
            BAR_Subs.iBSuGrid_InitFarben(KTANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            KTANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            KTANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            KTANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        Try
            ' All columns go into the single group "T1" on level 0, so the grid shows one flat row
            ' of headers with the group header hidden.
            Dim band As UltraGridBand = e.Layout.Bands(0)
            band.LevelCount = 1
            band.Groups.Clear()
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.Always
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
            Me.KTANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            Me.KTANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            Me.KTANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            Me.KTANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.KTANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Me.KTANZ.DisplayLayout.Override.DefaultRowHeight = ktanz_zh

            ' The global SuchzeileInGrid switch turns on a filter row whose default operator is
            ' Contains; the visible columns below still have AllowRowFiltering set to False.
            If iBSVariable.GLDLLVar.SuchzeileInGrid Then
                Me.KTANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                Me.KTANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Contains
            Else
                Me.KTANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                Me.KTANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Default
            End If

            For Each Column As UltraGridColumn In band.Columns
                ' Disabled cells cannot be activated or edited, so the grid is display-only even
                ' though CellClickAction is EditAndSelectText.
                Column.CellActivation = Activation.Disabled
                Column.Group = band.Groups("T1")
                ' Keys are compared in lower case, so "NUMMER" and "nummer" are configured the
                ' same way.
                Select Case Column.Key.ToLower
                    Case "nummer"
                        Column.Header.Caption = "Nummer"
                        Column.Width = 50
                        Column.Header.Appearance.TextHAlign = HAlign.Left 'Linksbündig
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Level = 0
                    Case "bez"
                        Column.Header.Caption = "Bezeichnung"
                        Column.Width = 200
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level = 0
                    ' Any column not named above is hidden and kept out of the column chooser, so
                    ' the user cannot show it again.
                    Case Else
                        Column.Hidden = True
                        Column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next
            ' NUMMER gets position 0 and BEZ position 1; if either column is missing, Item throws
            ' and the Catch ends the method.
            Dim gridpos As Integer
            gridpos = 0
            e.Layout.Bands(0).Columns.Item("NUMMER").Header.VisiblePosition = gridpos : gridpos += 1
            e.Layout.Bands(0).Columns.Item("BEZ").Header.VisiblePosition = gridpos : gridpos += 1
        Catch ex As Exception
            Dim Err As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' The active-row colours are applied to every band, not only band 0.
        If ZEBRA_EIN Then
            Try
                For Each band As UltraGridBand In KTANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim Err As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        ' The stored layout is loaded after all settings above, so whatever it applies takes
        ' precedence over them.
        If KTANZ.iBSLayoutVerwalten = True Then
            KTANZ.iBSLayoutLaden()
        End If
        iBSTranslate.iBSTranslateGrid(KTANZ)
    End Sub


#End Region

#Region "KZANZ"
    ''' <summary>
    ''' Copies the KEY of the activated KZANZ row into the KZ_ cell of the row that is active in
    ''' RDANZ, but only when ebene is 3 or higher.
    ''' </summary>
    Private Sub KZANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles KZANZ.AfterRowActivate
        If KZANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If

        ' Below level 3 the selection in KZANZ is not passed on, so RDANZ stays unchanged.
        If ebene < 3 Then
            Exit Sub
        End If

        RDANZ.ActiveRow.Cells("KZ_").Value = KZANZ.ActiveRow.Cells("KEY").Value
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same setup order as KTANZ, but with the V2/H2 colour pair and only the BEZ column visible,
    ''' captioned "Kennzeichen der Positionszeile".
    ''' </summary>
    Private Sub KZANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles KZANZ.InitializeLayout
        If ZEBRA_EIN Then
            BAR_Subs.iBSuGrid_InitFarben(KZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            KZANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            KZANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            KZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)
            band.LevelCount = 1
            band.Groups.Clear()
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.Always

            KZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            KZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            KZANZ.DisplayLayout.Override.DefaultRowHeight = kzanz_zh

            If iBSVariable.GLDLLVar.SuchzeileInGrid Then
                KZANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                KZANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Contains
            Else
                KZANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                KZANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Default
            End If

            For Each Column As UltraGridColumn In band.Columns
                Column.CellActivation = Activation.Disabled
                Column.Group = band.Groups("T1")
                ' Only "bez" is kept visible; every other column, including KEY, is hidden but
                ' stays readable for KZANZ_AfterRowActivate.
                Select Case Column.Key.ToLower
                    Case "bez"
                        Column.Header.Caption = "Kennzeichen der Positionszeile"
                        Column.Width = 200
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level = 0
                    Case Else
                        Column.Hidden = True
                        Column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next
            Dim gridpos As Integer
            gridpos = 0
            e.Layout.Bands(0).Columns.Item("BEZ").Header.VisiblePosition = gridpos : gridpos += 1
        Catch ex As Exception
            Dim Err As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        If ZEBRA_EIN Then
            Try
                For Each band As UltraGridBand In KZANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim Err As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        If KZANZ.iBSLayoutVerwalten = True Then
            KZANZ.iBSLayoutLaden()
        End If
        iBSTranslate.iBSTranslateGrid(KZANZ)
    End Sub

#End Region

#End Region

#Region "L_HOLE_ZB"
    ''' <summary>
    ''' Fills ZBANZ with GLZB rows for a firm and group; the defaults are firm ZB_FIRMA and group
    ''' "GLOBAL".
    ''' </summary>
    Private Sub L_HOLE_ZB()
        ' Unbinding first means ZBANZ stays empty if the method exits early on an error or when no
        ' rows are found.
        ZBANZ.DataSource = Nothing

        Dim istGL As Boolean = False
        Dim ZB_KZ As String = ""
        Dim AktFirma = ZB_FIRMA
        Dim Signatur As String = "GLOBAL"
        'Der Firmensatz FIRMA=0 IDENT=Para SO_NR=Filter BENUTZER=* zeigt, wie es im GLOBAL mit den Vorgabefeldern für alle Firmen weitergehen soll
        'In der Regel wird es um ZB und ZB-Gruppen gehen
        Using Sqlcmd As New OdbcCommand
            ' Any error in this settings lookup is swallowed, and the defaults ZB_FIRMA and
            ' "GLOBAL" stay in effect.
            Try
                With Sqlcmd
                    .Parameters.Clear()
                    .Connection = cnnPGMDBIBS
                    ' ODBC "?" placeholders are positional, so the Parameters.Add calls must stay
                    ' in the same order as the placeholders in the WHERE clause.
                    .CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = AktFirma
                    .Parameters.Add("IDENT", OdbcType.Char).Value = "PARA"
                    .Parameters.Add("SO_NR", OdbcType.Char).Value = "FIGLOBAL"
                    .Parameters.Add("BENUTZER", OdbcType.Char).Value = "*"
                    .CommandType = CommandType.Text
                End With
                daFISTAMM.SelectCommand = Sqlcmd
                dtFISTAMM = New DataTable
                daFISTAMM.Fill(dtFISTAMM)
                ' Only the first matching settings row is read, and its DATEN text holds the
                ' GLOBAL, ZB and ZB_GRP items.
                If dtFISTAMM.Rows.Count > 0 Then
                    Dim Daten As String
                    Daten = dtFISTAMM.Rows(0)("DATEN")
                    If iBSStr(GetItemID(Daten, "GLOBAL")).Trim = "T" Then istGL = True Else istGL = False
                    ZB_KZ = iBSStr(GetItemID(Daten, "ZB")).Trim
                    ' Example: GLOBAL=T, ZB=G and ZB_GRP=X switch the query to firm 0 and group X;
                    ' GLOBAL=T with ZB=F keeps ZB_FIRMA and "GLOBAL".
                    If istGL And ZB_KZ = "G" Then
                        Signatur = iBSStr(GetItemID(Daten, "ZB_GRP")).Trim
                        AktFirma = 0
                    End If
                End If

            Catch ex As Exception

            End Try
        End Using

        Using sqlcmd2 As New OdbcCommand

            Try
                With sqlcmd2
                    .Parameters.Clear()
                    'Verbindung einstellen
                    .Connection = cnnPGMDBIBS
                    ' Rows come back ordered by ZB, and that order is the order ZBANZ shows them
                    ' in.
                    .CommandText = "SELECT * FROM GLZB WHERE FIRMA = ? AND GRP = ? ORDER BY ZB"
                    'Parameter dem Command zuweisen
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = AktFirma
                    .Parameters.Add("GRP", OdbcType.Char).Value = Signatur
                    .CommandType = CommandType.Text
                End With

                daGLZB.SelectCommand = sqlcmd2
                dtGLZB = New DataTable

                daGLZB.Fill(dtGLZB)

                ' If the firm and group give no rows, the query is repeated without conditions and
                ' then returns GLZB rows of every firm and group.
                If dtGLZB.Rows.Count = 0 Then
                    'noch mal versuchen
                    With sqlcmd2
                        .Parameters.Clear()
                        'Verbindung einstellen
                        .Connection = cnnPGMDBIBS
                        ' The parameters were cleared above, so this unparameterised text runs on
                        ' the same command object.
                        .CommandText = "SELECT * FROM GLZB ORDER BY ZB"
                        .CommandType = CommandType.Text
                    End With

                    daGLZB.SelectCommand = sqlcmd2
                    dtGLZB = New DataTable

                    daGLZB.Fill(dtGLZB)
                    ' With no rows at all, a one-button message is built in ASKText through
                    ' PutItemID: text T0 plus empty T1–T5, button B0 "OK" plus empty B1–B5, and BI
                    ' "!".
                    If dtGLZB.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Zahlungsbedingungen in der [ZB]-Firma: '" & AktFirma & "'gefunden!")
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
                        PutItemID(ASKText, "BI", "!")
                        ' DollarStatus is reset before ASK runs.
                        DollarStatus = 0
                        ASK()
                        ' The grid is hidden and the method returns without creating dvGLZB.
                        ZBANZ.Hide()
                        Exit Sub
                    End If

                End If
            Catch ex As Exception
                Dim Err As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End Using

        ' When the customer abbreviation contains this marker, rows with ZB below 200 are removed;
        ' for example, ZB 150 is dropped and ZB 200 is kept.
        If iBSVariable.GLDLLVar.KundenKuerzel.ToUpper.IndexOf("TELVOMEX") >= 0 Then
            ' The loop runs backwards so any row Delete takes out of the collection cannot shift
            ' an index still to be visited.
            For di As Integer = dtGLZB.Rows.Count - 1 To 0 Step -1
                If dtGLZB.Rows(di)("ZB") < 200 Then dtGLZB.Rows(di).Delete()
            Next
        End If
        ' ALL joins ZB and BEZ into one string; for example, ZB 30 and BEZ "X" give "30X".
        dtGLZB.Columns.Add("ALL", GetType(System.String))
        Try
            For i As Integer = 0 To dtGLZB.Rows.Count - 1
                With dtGLZB.Rows(i)
                    ' Rows that came from Fill and were deleted above stay in Rows with RowState
                    ' Deleted, and reading their items would throw, so they are skipped.
                    If .RowState <> DataRowState.Deleted Then
                        .Item("ALL") = .Item("ZB") & .Item("BEZ")
                    End If
                End With
            Next
        Catch ex As Exception
        End Try

        ' A DataView shows current rows by default, so the deleted rows do not reach ZBANZ.
        dvGLZB = New DataView(dtGLZB)
        dvGLZB.RowFilter = ""
        ZBANZ.DataSource = dvGLZB
        ZBANZ.Show()
        ' The width is the splitter's width minus its SplitterDistance; for example, 1000 - 600 =
        ' 400.
        ZBANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
    End Sub

#End Region

#Region "ZBANZ"
    ''' <summary>
    ''' Turns keys into grid actions so that ZBANZ scrolls by row and page, and Enter takes over the
    ''' active row's ZB.
    ''' </summary>
    Private Sub ZBANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles ZBANZ.KeyDown
        ' While StartMerker is set, all keys are ignored here and left to the grid's default
        ' handling.
        If StartMerker Then Exit Sub
        Select Case e.KeyValue
            ' Setting e.Handled stops the grid's own handling of the same key, so each press moves
            ' exactly once.
            Case Keys.Up
                ZBANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                e.Handled = True

            Case Keys.Down
                ZBANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, False, False)
                e.Handled = True

            ' Left and Right move between cells the way Shift+Tab and Tab do.
            Case Keys.Right
                ZBANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                e.Handled = True

            Case Keys.Left
                ZBANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True

            Case Keys.PageDown
                ZBANZ.PerformAction(UltraGridAction.PageDownRow, False, False)
                e.Handled = True

            Case Keys.PageUp
                ZBANZ.PerformAction(UltraGridAction.PageUpRow, False, False)
                e.Handled = True

            Case Keys.Home
                ZBANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
                e.Handled = True

            Case Keys.End
                ZBANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowInGrid, False, False)
                e.Handled = True

            Case Keys.Enter
                Try
                    ' If ZB is empty, nothing is copied; focus still moves to CB_P13 below.
                    If ZB.Value = "" Then

                    Else
                        ZB.Value = iBSStr(ZBANZ.ActiveRow.Cells("ZB").Value).Trim
                        ' SUCHEN is called on dvGLZB with an empty text before the loop looks for
                        ' the matching row.
                        SUCHEN(dvGLZB, "", False)
                        'Suchen und Scrollen 
                        For Each ZBREC As UltraGridRow In ZBANZ.Rows
                            ' Rows before the first match are deactivated and deselected, the
                            ' match is activated, selected and scrolled into view, and the loop
                            ' stops; for example, with ZB "30" and rows 10, 20, 30, 40, rows 10
                            ' and 20 are cleared, 30 is activated, and 40 is not visited.
                            If iBSStr(ZBREC.Cells("ZB").Value) = iBSStr(ZB.Value).Trim Then
                                ZBREC.Activated = True
                                ZBREC.Selected = True
                                ZBANZ.ActiveRowScrollRegion.ScrollRowIntoView(ZBANZ.ActiveRow)
                                Exit For
                            Else
                                ZBREC.Activated = False
                                ZBREC.Selected = False
                            End If
                        Next
                    End If
                Catch ex As Exception

                End Try
                ' Any exception in the Try block is swallowed, so Enter always ends with focus on
                ' CB_P13 and the key marked handled.
                CB_P13.Focus()
                e.Handled = True
        End Select

    End Sub

#End Region

End Class
