' Runs two lookup grids on the KABRK300 form: ZBANZ lists ZB entries and MWANZ lists tax keys from
' GLSL_UST. L_HOLE_MW reads a parameter record from FISTAMM to choose which firm and group of tax
' keys to load. It fills dtGLSL_UST, falling back to firm 0 when nothing matches, adds a combined
' ALL column and binds a DataView of it to MWANZ. L_HOLE_UFAK reads that same dtGLSL_UST to turn a
' tax key into the multiplier ust_fak, so it relies on L_HOLE_MW having loaded the table first.
' Clicking a row or pressing Enter copies the chosen key into ZB, USTNR or a cell of RDANZ,
' highlights the matching row and moves focus on.
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBSFontCache
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports INFBAR
Imports VB = Microsoft.VisualBasic
Imports GL
Imports System.Runtime.InteropServices


Partial Public Class KABRK300

    Inherits iBSForm


    '#########################################################################################
    Private Sub ZBANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles ZBANZ.ClickCell

        ' Without an active row the handler does nothing, so the Cells lookups below never run
        ' against Nothing.
        If ZBANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If
        ' Any failure while copying or re-highlighting is swallowed by the empty Catch, and focus
        ' still moves to CB_P13 afterwards.
        Try
            ' The clicked key is trimmed before it goes into ZB, and the loop below compares each
            ' row against this trimmed value.
            ZB.Value = iBSStr(ZBANZ.ActiveRow.Cells("ZB").Value).Trim
            SUCHEN(dvGLZB, "", False)

            ' Rows before the match are deactivated and deselected, and the loop stops at the
            ' first match. Example: clicking row 3 of 5 clears rows 1 and 2, activates row 3 and
            ' leaves rows 4 and 5 as they were.
            For Each gridLTAAnzRow As Infragistics.Win.UltraWinGrid.UltraGridRow In ZBANZ.Rows

                If iBSStr(gridLTAAnzRow.Cells("ZB").Value) = iBSStr(ZB.Value).Trim Then
                    gridLTAAnzRow.Activated = True
                    gridLTAAnzRow.Selected = True

                    ' ActiveRow is now the row just activated, so this scrolls the match into
                    ' view.
                    ZBANZ.ActiveRowScrollRegion.ScrollRowIntoView(ZBANZ.ActiveRow)
                    Exit For
                Else
                    gridLTAAnzRow.Activated = False
                    gridLTAAnzRow.Selected = False
                End If
            Next


        Catch ex As Exception

        End Try
        CB_P13.Focus()

    End Sub

    '#########################################################################################
    Private Sub ZBANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ZBANZ.InitializeLayout

        ' IntI counts visible positions for the column ordering near the end of the method.
        Dim IntI As Integer

        'Zebrastreifen
        If ZEBRA_EIN = True Then
            ' With zebra striping on, the shared colour helper sets the row colours. Otherwise
            ' solid cell and row borders and middle alignment are set here, and the per-column
            ' colours below apply instead.
            iBSuGrid_InitFarben(ZBANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
            'Eig. Gridoptionen übernehmen
        Else
            ZBANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            ZBANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            ZBANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Try

            ' One group, T1, on a single level holds every column and its header is hidden, so the
            ' grid shows as a plain one-line table.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With
            e.Layout.GroupByBox.Hidden = True


            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns


            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            ' A click on any cell selects the whole row, and MaxSelectedRows of 1 keeps the
            ' selection to a single row.
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect

            e.Layout.Override.MaxSelectedRows = 1

            '+++ InkButton unterbinden
            e.Layout.Override.ShowInkButton = ShowInkButton.Disabled

            ZBANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            ZBANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ZBANZ.DisplayLayout.Override.DefaultRowHeight = zbanz_zh

            'Suchzeile
            If iBSVariable.GLDLLVar.SuchzeileInGrid = True Then
                ' The filter row, with Contains as its default operator, appears only when the
                ' global setting turns on a search row in grids.
                ZBANZ.DisplayLayout.Override.FilterUIType = FilterUIType.FilterRow
                ZBANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Contains
            Else
                ZBANZ.DisplayLayout.Override.FilterUIType = FilterUIType.Default
                ZBANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Default
            End If

            ' Every column is made read-only and placed in group T1. Keys are compared in lower
            ' case, so ZB and BEZ match whatever their case in the data source. Every other column
            ' is hidden and kept out of the column chooser.
            For Each column As UltraGridColumn In e.Layout.Bands(0).Columns

                column.CellActivation = Activation.NoEdit
                column.Group = e.Layout.Bands(0).Groups.Item("T1")

                Select Case LCase(column.Key)

                    Case "zb"
                        column.Header.Caption = "Nr"
                        column.Width = 50

                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Center

                        ' Fixed cell colours are applied only with zebra striping off, so they do
                        ' not cover the striped rows.
                        If ZEBRA_EIN = False Then
                            'Farben
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.True
                        column.Level = 0

                    Case "bez"

                        column.Header.Caption = "Bezeichnung"
                        column.Width = 200

                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left

                        If ZEBRA_EIN = False Then
                            'Farben
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        column.AllowRowFiltering = DefaultableBoolean.True
                        column.Level = 0

                    Case Else
                        column.Hidden = True
                        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True


                End Select

            Next

            ' ZB goes to position 0 and BEZ to position 1. The last increment leaves IntI at 2,
            ' and that value is not read again.
            IntI = 0
            e.Layout.Bands(0).Columns(("ZB")).Header.VisiblePosition = IntI
            IntI = IntI + 1
            e.Layout.Bands(0).Columns(("BEZ")).Header.VisiblePosition = IntI
            IntI = IntI + 1

        Catch ex As Exception
            ' On an error the exception is passed to Fehlermeldung and the handler leaves early,
            ' skipping active-row colours, layout loading and translation.
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try

        'Aktive Zelle einfärben
        If ZEBRA_EIN = True Then
            Try
                ' Active-row colours are set on every band, but only in zebra mode.
                For Each band As UltraGridBand In ZBANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    End With
                Next

            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim fm As New Fehlermeldung(st, ex, False)
                Exit Sub
            End Try

        End If

        'Layoutmanager aktiv?
        If ZBANZ.iBSLayoutVerwalten = True Then
            ' A saved layout is loaded only after all settings made in code above.
            ZBANZ.iBSLayoutLaden()
        End If

        'Übersetzung einbinden
        iBSTranslateGrid(ZBANZ)


    End Sub

    '###################################################################################
    Private Sub L_HOLE_UFAK(_ustnr As Integer)
        '###################################################################################

        'Umrechnungsfaktor holen
        Try
            ' Rows are scanned in order, and the first row whose SL_UST equals _ustnr sets the
            ' factor. Example: SATZ 19 gives 1 + 19 / 100 = 1.19. If no row matches, ust_fak keeps
            ' its previous value. If the table is Nothing or a value cannot be converted, the
            ' Catch sets it to 1.
            For Each DataRow As DataRow In dtGLSL_UST.Rows

                If DataRow("SL_UST") = _ustnr Then

                    ust_fak = 1 + (DataRow("SATZ") / 100)
                    Exit For


                End If
            Next
        Catch ex As Exception
            ust_fak = 1
        End Try

    End Sub

    '###################################################################################
    Public Sub L_HOLE_MW()
        '###################################################################################

        MWANZ.DataSource = Nothing

        'Umsatzsteuerkonten bereitstellen
        'Abfrage ob Merker UST-Satz-Zuordnung ein (T)
        Dim UstUmlaufEin As Boolean = False
        Dim UszShl As String = ""
        ' usFirm starts as US_FIRMA and ustShlGroup as GLOBAL. These defaults stay in use unless
        ' the parameter record switches to group mode.
        Dim usFirm As Integer = US_FIRMA
        Dim ustShlGroup As String = "GLOBAL"
        Dim cmd As New OdbcCommand
        ' Errors while reading FISTAMM are swallowed, which leaves the defaults in place.
        Try

            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = usFirm
            cmd.Parameters.Add("IDENT", OdbcType.Char).Value = "PARA"
            cmd.Parameters.Add("SO_NR", OdbcType.Char).Value = "FIGLOBAL"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "*"

            cmd.CommandType = CommandType.Text
            daFISTAMM.SelectCommand = cmd

            dtFISTAMM = New DataTable
            daFISTAMM.Fill(dtFISTAMM)

            ' Only the DATEN string of the first returned row is read, through the GetItemID keys
            ' GLOBAL, SL_UST and SL_UST_GRP.
            If dtFISTAMM.Rows.Count > 0 Then
                Dim Daten As String = dtFISTAMM.Rows(0).Item("DATEN")
                If iBSStr(GetItemID(Daten, "GLOBAL")).Trim = "T" Then
                    UstUmlaufEin = True
                Else
                    UstUmlaufEin = False
                End If
                UszShl = iBSStr(GetItemID(Daten, "SL_UST")).Trim
                ' Both conditions must hold: the GLOBAL flag is T and SL_UST is G. Then the keys
                ' come from the group named in SL_UST_GRP under firm 0.
                If UstUmlaufEin = True And UszShl = "G" Then
                    ustShlGroup = iBSStr(GetItemID(Daten, "SL_UST_GRP")).Trim
                    usFirm = 0
                End If
            End If

        Catch ex As Exception

        End Try

        ' A fresh command is created, so the FISTAMM query's connection settings and parameters
        ' are not carried over.
        cmd = New OdbcCommand
        Try

            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? ORDER BY SL_UST"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = usFirm
            cmd.Parameters.Add("GRP", OdbcType.Char).Value = ustShlGroup
            cmd.CommandType = CommandType.Text
            daGLSL_UST.SelectCommand = cmd
            dtGLSL_UST = New DataTable
            daGLSL_UST.Fill(dtGLSL_UST)

            ' If the firm and group filter finds nothing, the query is repeated with only the firm
            ' filter, set to 0.
            If dtGLSL_UST.Rows.Count = 0 Then
                'Sicherheitshalber Abfrage für Firma 0 --> falsch im FISTAMM hinterlegt
                cmd.Parameters.Clear()
                cmd.Connection = cnnPGMDBIBS
                ' This query filters on firm 0 only, so rates of every group of firm 0 are
                ' listed. The same SL_UST can then appear more than once, and L_HOLE_UFAK takes
                ' the first.
                cmd.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? ORDER BY SL_UST"
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                cmd.CommandType = CommandType.Text
                daGLSL_UST.SelectCommand = cmd
                dtGLSL_UST = New DataTable
                daGLSL_UST.Fill(dtGLSL_UST)
                ' When firm 0 has no rows either, a message with a single OK button is built
                ' through PutItemID and shown by ASK. MWANZ is then hidden and the method leaves
                ' before binding, so MWANZ keeps the Nothing data source set at the start.
                If dtGLSL_UST.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Umsatzsteuerdaten in der [US]-Firma: '" & usFirm & "'gefunden!")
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

                    MWANZ.Hide()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' Query errors are reported through Fehlermeldung, and the method leaves with MWANZ
            ' unbound.
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try

        'Spalten zusammensetzen
        dtGLSL_UST.Columns.Add("ALL", GetType(String))
        ' ALL joins key and description with no separator into one text column. For example, key 1
        ' and description Normal give "1Normal".
        For x = 0 To dtGLSL_UST.Rows.Count - 1
            Dim Drow As DataRow = dtGLSL_UST.Rows(x)
            Drow("ALL") = Drow("SL_UST") & Drow("BEZ")
        Next
        ' The new DataView wraps the freshly loaded table with an empty filter, so every row is
        ' shown.
        dvGLSL_UST = New DataView(dtGLSL_UST)
        dvGLSL_UST.RowFilter = ""

        MWANZ.DataSource = dvGLSL_UST
        MWANZ.Show()
        ' The grid takes the width to the right of the splitter bar. For example, a splitter 900
        ' wide with distance 300 gives 600.
        MWANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance

        ' The tooltip already on MWANZ is run through translation and set again.
        TM_UST.SetToolTip(MWANZ, iBSTranslateTEXT(TM_UST.GetToolTip(MWANZ)))

    End Sub
    '#########################################################################################

    '#########################################################################################
    Private Sub MWANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles MWANZ.KeyDown
        '#########################################################################################

        If StartMerker = True Then Exit Sub

        ' Once past the StartMerker check, the handler acts on these Windows key codes: 38 Up, 40
        ' Down, 39 Right, 37 Left, 34 Page Down, 33 Page Up, 36 Home, 35 End and 13 Enter. Setting
        ' Handled stops the grid from also processing the key itself. Any other key is left to the
        ' grid.
        Select Case e.KeyValue

            'Pfeil nach oben
            Case 38
                'Grid eine Zeile nach oben
                MWANZ.PerformAction(UltraGridAction.PrevRow, False, False)
                e.Handled = True
                Exit Sub

                'Pfeil nach unten
            Case 40
                'Grid eine Zeile nach unten
                MWANZ.PerformAction(UltraGridAction.NextRow, False, False)
                e.Handled = True
                Exit Sub

                'Pfeil nach rechts
            Case 39
                'Grid eine Spalte nach recht       

                MWANZ.PerformAction(UltraGridAction.NextCellByTab, False, False) 'auch Tabtaste

                e.Handled = True

                'Pfeil nach links
            Case 37
                'Grid eine Spalte nach links
                MWANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)

                e.Handled = True

            Case 34
                'Grid eine Seite nach unten
                MWANZ.PerformAction(UltraGridAction.NextPage, False, False)
                e.Handled = True


            Case 33
                'Grid eine Seite nach oben

                MWANZ.PerformAction(UltraGridAction.PrevPage, False, False)
                e.Handled = True

            Case 36
                'Grid zur ersten Spalte
                MWANZ.PerformAction(UltraGridAction.FirstCol, False, False)

                e.Handled = True

            Case 35
                'Grid zur letzten Spalte
                MWANZ.PerformAction(UltraGridAction.LastCol, False, False)

                e.Handled = True


            Case 13
                'Enter -> Ausgewählte Zeile übernehmen
                Try
                    ' Enter copies the active row's SL_UST into USTNR and re-highlights the row
                    ' the same way a ZBANZ click does. If there is no active row, the exception is
                    ' swallowed and focus still moves to CB_P13.
                    USTNR.Value = iBSStr(MWANZ.ActiveRow.Cells("SL_UST").Value).Trim
                    SUCHEN(dvGLSL_UST, "", False)

                    For Each gridLTAAnzRow As Infragistics.Win.UltraWinGrid.UltraGridRow In MWANZ.Rows

                        If iBSStr(gridLTAAnzRow.Cells("SL_UST").Value) = iBSStr(USTNR.Value).Trim Then
                            gridLTAAnzRow.Activated = True
                            gridLTAAnzRow.Selected = True

                            MWANZ.ActiveRowScrollRegion.ScrollRowIntoView(MWANZ.ActiveRow)
                            Exit For
                        Else
                            gridLTAAnzRow.Activated = False
                            gridLTAAnzRow.Selected = False
                        End If
                    Next


                Catch ex As Exception

                End Try
                CB_P13.Focus()
                e.Handled = True
                Exit Sub

        End Select

    End Sub
    '#########################################################################################
    Private Sub MWANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles MWANZ.ClickCell
        '#########################################################################################

        If MWANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If

        ' With USTNR disabled, the key goes into the active cell of RDANZ instead. If RDANZ has no
        ' active cell, the assignment fails silently. Both branches end with focus on ZB, unlike
        ' Enter, which moves focus to CB_P13.
        If USTNR.Enabled = False Then

            SUCHEN(dvGLSL_UST, "", False)


            Try
                RDANZ.ActiveCell.Value = iBSStr(MWANZ.ActiveRow.Cells("SL_UST").Value).Trim

            Catch ex As Exception

            End Try

            ZB.Focus()
        Else

            Try
                ' With USTNR enabled, the key is copied into USTNR and the matching row is
                ' activated, selected and scrolled into view, as in the Enter handling.
                USTNR.Value = iBSStr(MWANZ.ActiveRow.Cells("SL_UST").Value).Trim
                SUCHEN(dvGLSL_UST, "", False)

                For Each gridLTAAnzRow As Infragistics.Win.UltraWinGrid.UltraGridRow In MWANZ.Rows

                    If iBSStr(gridLTAAnzRow.Cells("SL_UST").Value) = iBSStr(USTNR.Value).Trim Then
                        gridLTAAnzRow.Activated = True
                        gridLTAAnzRow.Selected = True
                        MWANZ.ActiveRowScrollRegion.ScrollRowIntoView(MWANZ.ActiveRow)
                        Exit For
                    Else
                        gridLTAAnzRow.Activated = False
                        gridLTAAnzRow.Selected = False
                    End If
                Next

            Catch ex As Exception

            End Try


            ZB.Focus()
        End If
    End Sub


End Class
