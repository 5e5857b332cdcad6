' Loads the cost types of the current firm and project from table KABKOA into the grid KAANZ,
' optionally narrowed by a search term, and controls how that grid looks and reacts to keys.
' L_HOLE_KA fills the shared DataTable dtKABKOA through daKABKOA and binds it to KAANZ as its last
' step, which makes the grid raise InitializeLayout, where columns, colours, font size and any
' saved layout are applied. Activating a row passes its NUMMER to L_ANZ, so moving through the
' grid drives the detail display. While StartMerker is True, key and row handling are skipped, and
' once NichtMehrWarnen is set the EFB 1a warning is no longer shown on later loads.
Imports System.Data.Odbc
Imports System.Data
Imports System.Math
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBSRegistryTools
Imports GL
Imports GL.iBSTranslate
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Shared
Imports Infragistics.Excel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports CYLARIA.ENTW.iBS

Partial Class KABKA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reloads dtKABKOA for firm PR_FIRMA, project PROJEKT_AKT and group ZUGRU, either in full or
    ''' filtered by the search box SUEIN, and only then binds it to KAANZ.
    ''' </summary>
    Private Sub L_HOLE_KA()
        ' An unset group falls back to "A", so the GRUPPE parameter is never sent empty.
        If ZUGRU.Value = Nothing Then
            ZUGRU.Value = "A"
        End If
        ' Unbinding first means that on the paths that leave early (no hits, dialog cancelled) the
        ' grid stays empty instead of showing rows from the previous load.
        KAANZ.DataSource = Nothing
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        ' An empty search box lists the whole group; any other text takes the LIKE search branch
        ' below.
        If SUEIN.Value = "" Then
            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
                cmd.Parameters.Add("GRUPPE", OdbcType.Char).Value = ZUGRU.Value
                cmd.CommandType = CommandType.Text
                daKABKOA.SelectCommand = cmd
                dtKABKOA = New DataTable
                daKABKOA.Fill(dtKABKOA)
                ' When the chosen group has no cost types, the code switches to group "A" and runs
                ' the same query again.
                If dtKABKOA.Rows.Count = 0 Then
                    ZUGRU.Value = "A"
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
                        cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
                        cmd.Parameters.Add("GRUPPE", OdbcType.Char).Value = ZUGRU.Value
                        cmd.CommandType = CommandType.Text
                        daKABKOA.SelectCommand = cmd
                        dtKABKOA = New DataTable
                        daKABKOA.Fill(dtKABKOA)
                        If dtKABKOA.Rows.Count = 0 Then
                            ASKText = ""
                            ' Only reached when group "A" is empty as well, so the project has no
                            ' cost types at all; the dialog offers to create them.
                            PutItemID(ASKText, "T0", "In diesem Projekt existieren keine Kostenarten!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "Jetzt Anlegen")
                            PutItemID(ASKText, "B1", "Abbruch")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "!")
                            ' ASK reports the chosen button in DollarStatus; it is reset to 0
                            ' first so a value left over from an earlier dialog cannot be read.
                            ' Here 1 is handled as the first button, "Jetzt Anlegen".
                            DollarStatus = 0
                            ASK()
                            If DollarStatus = 1 Then
                                L_ANL_KA()
                            Else
                                Exit Sub
                            End If

                        End If
                    Catch ex As Exception
                        ' Errors are reported through Fehlermeldung and the method goes on; if the
                        ' failure came before the new DataTable was assigned, dtKABKOA still holds
                        ' the previous rows.
                        Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
                    Finally
                        If cmd IsNot Nothing Then cmd.Dispose()
                    End Try
                End If
            Catch ex As Exception
                Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Finally
                If cmd IsNot Nothing Then cmd.Dispose()
            End Try
        Else

            Try

                cmd.Connection = cnnPGMKAIBS
                ' Searches number, long and short description case-insensitively, with the term
                ' allowed anywhere in each column; the LOWER calls on the columns pair with LCase
                ' on the parameters.
                cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND (LOWER(NUMMER) LIKE ? OR LOWER(BEZ) LIKE ? OR LOWER(KBEZ) LIKE ?) ORDER BY NUMMER ASC"
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
                cmd.Parameters.Add("GRUPPE", OdbcType.Char).Value = ZUGRU.Value
                ' Example: a search text of "Lohn" becomes the pattern "%lohn%", which matches
                ' "Lohnkosten" in any of the three columns.
                cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = LCase("%" & SUEIN.Value & "%")
                cmd.Parameters.Add("BEZ", OdbcType.Char).Value = LCase("%" & SUEIN.Value & "%")
                cmd.Parameters.Add("KBEZ", OdbcType.Char).Value = LCase("%" & SUEIN.Value & "%")
                cmd.CommandType = CommandType.Text
                daKABKOA.SelectCommand = cmd
                dtKABKOA = New DataTable
                daKABKOA.Fill(dtKABKOA)
                ' Without a hit the user is told and the method returns before binding, so KAANZ
                ' stays empty.
                If dtKABKOA.Rows.Count = 0 Then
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
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
            Catch ex As Exception
                Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Finally
                If cmd IsNot Nothing Then cmd.Dispose()
            End Try
        End If
        ' Check for more than one wage cost type marked as EFB 1a. It runs on the loaded rows
        ' only, so a filtered search sees just the rows it found.
        If NichtMehrWarnen = False Then
            Dim EFB As Integer = 0
            Dim EFBList As String = ""
            For ZA As Integer = 0 To dtKABKOA.Rows.Count - 1
                ' EFB Lohnkostenartenhandling
                If iBSStr(dtKABKOA.Rows(ZA).Item("P03")).Trim = "T" And iBSStr(dtKABKOA.Rows(ZA).Item("ART")).Trim = "S" Then
                    EFB = EFB + 1
                    ' Builds the list shown in the dialog, e.g. numbers 4100 and 4200 give " |
                    ' 4100 | 4200".
                    EFBList = EFBList & " | " & iBSStr(dtKABKOA.Rows(ZA).Item("NUMMER")).Trim
                End If
                ' EFB Lohnkostenartenhandling
            Next ZA
            ' A single marked row is the allowed case; only two or more trigger the warning.
            If EFB > 1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Hinweis: Es sind '" & EFB & "' Lohnkostenarten als EFB 1a Kostenarten markiert!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Entfernen Sie aus Gründen der Eindeutigkeit (siehe Formblatt 221) die")
                PutItemID(ASKText, "T3", "überflüssigen 'EFB 1a' Kennzeichnungen.")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", EFBList)
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "OK (nicht mehr warnen)")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                ' The second button, "OK (nicht mehr warnen)", yields 2; setting the flag skips
                ' this whole check on every later load while the flag stays set.
                If DollarStatus = 2 Then
                    NichtMehrWarnen = True
                End If
            End If
        End If
        ' Binding the table makes the grid raise InitializeLayout, which builds the column layout
        ' for these rows.
        KAANZ.DataSource = dtKABKOA
    End Sub

    ''' <summary>
    ''' Replaces the grid's own arrow, page and Home/End handling with explicit cell navigation
    ''' actions.
    ''' </summary>
    Private Sub KAANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles KAANZ.KeyDown
        ' Ignore keys while the form is still starting up.
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Up
                ' Get rid of this event so the UltraGrid does not use it.
                KAANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case Keys.Down
                ' Get rid of this event so the UltraGrid does not use it.
                KAANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
            ' Left and Right move by tab order rather than by screen position.
            Case Keys.Right
                ' Get rid of this event so the UltraGrid does not use it.
                KAANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case Keys.Left
                ' Get rid of this event so the UltraGrid does not use it.
                KAANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
            Case Keys.PageDown
                ' Get rid of this event so the UltraGrid does not use it.
                KAANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case Keys.PageUp
                ' Get rid of this event so the UltraGrid does not use it.
                KAANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            Case Keys.Home
                ' Get rid of this event so the UltraGrid does not use it.
                KAANZ.PerformAction(UltraGridAction.FirstCellInRow, False, False)
                e.Handled = True
            Case Keys.End
                ' Get rid of this event so the UltraGrid does not use it.
                KAANZ.PerformAction(UltraGridAction.LastCellInRow, False, False)
                e.Handled = True
            Case Keys.Enter
        End Select
    End Sub

    ''' <summary>
    ''' Shows the details of the cost type in the newly activated row by passing its trimmed NUMMER
    ''' to L_ANZ.
    ''' </summary>
    Private Sub KAANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles KAANZ.AfterRowActivate
        ' Row changes during start-up, or with no active row, must not trigger a detail load.
        If StartMerker = True Then Exit Sub
        If KAANZ.ActiveRow Is Nothing Then Exit Sub
        Try
            Dim KANR As String = iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value).Trim
            L_ANZ(KANR)
        Catch fehler As Exception
            ' If the first load fails, an expanded row moves the focus back one cell, while any
            ' other row moves on one cell and down one row and the load is tried again for the new
            ' active row.
            Try
                If KAANZ.ActiveRow.Expanded = True Then
                    KAANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                Else
                    KAANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                    KAANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                    Dim KANR As String = iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value).Trim
                    L_ANZ(KANR)
                End If
            Catch ex As Exception
                ' Only a failure of that second attempt is reported; the first exception is
                ' dropped.
                Dim Meldung As New Fehlermeldung(New StackTrace, ex, False, "")
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Sets up KAANZ each time it is bound to dtKABKOA: colours, one single-line group, font size,
    ''' the three visible columns and their order, then any stored layout and translation.
    ''' </summary>
    Private Sub KAANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles KAANZ.InitializeLayout
        iBS_SetStatusText("Aufbereiten Projektkostenartenanzeige...")
        ' Refresh lets the status text appear before the layout work starts.
        Me.Refresh()
        ' With ZEBRA_EIN the colour helper styles the grid; otherwise solid cell and row borders
        ' with vertically centred text are used.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(KAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            KAANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            KAANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            KAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        Try
            ' One group "T1" with a single level keeps every visible column on one line per row,
            ' without a group header.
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
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.Never
            KAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            KAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            ' The row height comes from kaanz_zh and the font size from the first checked size
            ' menu item, with 8 points when none of them is checked.
            KAANZ.DisplayLayout.Override.DefaultRowHeight = kaanz_zh
            If tsm_09.Checked = True Then
                KAANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                KAANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                KAANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                KAANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                KAANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If
            ' Every column becomes read-only and joins group T1; only NUMMER, BEZ and KA_SUM stay
            ' visible.
            For Each c In e.Layout.Bands(0).Columns
                c.CellActivation = Activation.NoEdit
                c.Group = e.Layout.Bands(0).Groups("T1")
                Select Case c.Key.ToLower
                    Case "nummer"
                        ' header - layout
                        c.Header.Caption = iBSInt(dtKABKOA.Rows.Count).ToString("#####0")
                        c.Width = 50
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        c.Header.Appearance.BackColor = HeaderFarbe
                        ' cell - layout
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        ' row-filter-dropdown
                        c.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        c.Level = 0
                    Case "bez"
                        c.Header.Caption = "Bezeichnung"
                        c.Width = 200
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        ' row-filter-dropdown
                        c.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        c.Level = 0
                    Case "ka_sum"
                        c.Header.Caption = "HKA"
                        c.Width = 20
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        ' row-filter-dropdown
                        c.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        c.Level = 0
                    ' All other table columns are hidden and left out of the column chooser, so
                    ' the user cannot show them again.
                    Case Else
                        c.Hidden = True
                        c.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next c
            ' Fixes the visible order as NUMMER, BEZ, KA_SUM; a missing column throws here and is
            ' handled by the Catch below.
            Dim VPS As Integer = 0
            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = VPS
            VPS = VPS + 1

            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = VPS
            VPS = VPS + 1

            e.Layout.Bands(0).Columns("KA_SUM").Header.VisiblePosition = VPS
            VPS = VPS + 1

        Catch ex As Exception
            ' After a layout error the method returns, so the saved layout, translation, Show and
            ' the status reset are all skipped.
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        ' In zebra mode the active row colours are applied to every band.
        If ZEBRA_EIN = True Then
            Try
                Dim band As UltraGridBand
                For Each band In KAANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next band
            Catch ex As Exception
                Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        ' A stored user layout is loaded after the defaults above, so its settings take precedence
        ' over them.
        If KAANZ.iBSLayoutVerwalten Then
            KAANZ.iBSLayoutLaden()
        End If
        ' Captions are translated last, so the translation is applied to the headers the loaded
        ' layout leaves in place.
        iBSTranslateGrid(KAANZ)
        KAANZ.Show()
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
End Class
