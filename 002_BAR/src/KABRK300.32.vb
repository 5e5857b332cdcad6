' Styles the FIANZ grid and loads ledger accounts into the FSANZ grid, then copies the account the
' user picks into the entry fields. FIANZ_InitializeLayout shows five columns (account, name, mail
' address, second name, place) in one row line and hides every other column. L_HOLE_FS fills
' dtFISACH with FISACH rows for the current company, adds a combined ALL text column and binds
' FSANZ through dvFISACH. FSANZ_KeyDown and FSANZ_ClickCell copy the active row's KTO either into
' RDANZ or into ELKO (with SL_UST into USTNR), depending on the shared ebene value.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '// Anwendungsdefinitionen

    Private Sub FIANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FIANZ.InitializeLayout
        ' With ZEBRA_EIN the shared helper colours the grid with alternating rows; otherwise solid
        ' cell and row borders are set here, and each visible column gets its own fore and back
        ' colour in the loop below.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(FIANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            FIANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            FIANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            FIANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If


        Dim band As UltraGridBand
        Dim Column As UltraGridColumn
        Dim colhead As String
        Dim Spaltenzahl As Integer

        Try

            band = e.Layout.Bands(0)
            ' One level and a single group T1 with hidden headers put every column on the same row
            ' line; the loop below assigns each column to T1 and each visible column to Level 0.
            band.LevelCount = 1
            band.Groups.Clear()
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            '// Gruppierung über Spalten ausblenden
            e.Layout.GroupByBox.Hidden = True
            ' ResizeAllColumns fits all columns to the grid width, so the widths set below (50 for
            ' Konto, 200 for the rest) act as relative proportions, not exact sizes.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            '// Zeilenkopfspalten einblenden
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            '// Nummerierung der Zeilen durchnummerieren.
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            '//erlaubt nur die Auswahl einer Zeile
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable
            ' The loop below disables every cell, so a click selects the whole row; with
            ' MaxSelectedRows = 1 at most one row is selected at a time.
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect

            FIANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            FIANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            FIANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            FIANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            FIANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            FIANZ.DisplayLayout.Override.DefaultRowHeight = fianz_zh

            ' The filter row depends on a global setting, but each visible column switches row
            ' filtering off for itself in the loop below.
            If iBSVariable.GLDLLVar.SuchzeileInGrid = True Then
                FIANZ.DisplayLayout.Override.FilterUIType = FilterUIType.FilterRow
                FIANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Contains
            Else
                FIANZ.DisplayLayout.Override.FilterUIType = FilterUIType.Default
                FIANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Default
            End If

            '//Breite Spalten
            For Each Column In band.Columns
                Column.CellActivation = Activation.Disabled
                Column.Group = band.Groups("T1")
                ' Keys are compared in lower case, so "KNR" and "knr" both match; any key without
                ' a Case is hidden and kept out of the column chooser, so extra columns in the
                ' data stay invisible.
                colhead = Column.Key.ToLower
                Select Case colhead
                    Case "knr"
                        Column.Header.Caption = "Konto"
                        Column.Width = 50
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level = 0
                    Case "bez"
                        Column.Header.Caption = "Name"
                        Column.Width = 200
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level = 0
                    Case "na2"
                        Column.Header.Caption = "Name 2"
                        Column.Width = 200
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level = 0
                    Case "ort"
                        Column.Header.Caption = "Ort"
                        Column.Width = 200
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level = 0
                    Case "mai"
                        Column.Header.Caption = "Mailadresse"
                        Column.Width = 200
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level = 0


                    Case Else
                        '// alle Spalten die nicht angezeigt werden sollen auf Hidden
                        Column.Hidden = True
                        Column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                End Select

            Next Column

            ' VisiblePosition sets the display order independently of the Case order: Konto 0,
            ' Name 1, Mailadresse 2, Name 2 3, Ort 4. If one of these five columns is missing from
            ' the bound data, the lookup throws and the Catch reports it and leaves, skipping the
            ' active-row colours, layout loading and translation below.
            Spaltenzahl = 0
            e.Layout.Bands(0).Columns("KNR").Header.VisiblePosition = Spaltenzahl
            Spaltenzahl += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Spaltenzahl
            Spaltenzahl += 1
            e.Layout.Bands(0).Columns("MAI").Header.VisiblePosition = Spaltenzahl
            Spaltenzahl += 1
            e.Layout.Bands(0).Columns("NA2").Header.VisiblePosition = Spaltenzahl
            Spaltenzahl += 1
            e.Layout.Bands(0).Columns("ORT").Header.VisiblePosition = Spaltenzahl
            Spaltenzahl += 1

        Catch ex As Exception
            Dim ExFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' Only in zebra mode does the active row get its own colours, applied to every band of the
        ' layout.
        If ZEBRA_EIN = True Then
            Try
                For Each bnd As UltraGridBand In FIANZ.DisplayLayout.Bands
                    With bnd.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim ExFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try

        End If

        ' Runs after all defaults above, so whatever layout it loads is applied on top of them;
        ' translation comes last, after the captions set in the loop.
        If FIANZ.iBSLayoutVerwalten Then
            FIANZ.iBSLayoutLaden()
        End If
        iBSTranslateGrid(FIANZ)
    End Sub

    '// Einlesen der Sachkonten
    Private Sub L_HOLE_FS()
        ' Refresh paints the status text before the blocking query runs; FSANZ is unbound and
        ' hidden while loading.
        iBS_SetStatusText("Einlesen Sachkonten...")
        Refresh()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        FSANZ.DataSource = Nothing
        FSANZ.Hide()


        Try

            ' Customer-specific branch, matched case-insensitively in the customer code; only
            ' accounts whose NUM1 equals one of two values are read, sorted by that value first.
            ' Example: DD_ART "A" gives 8 and 8, any other value gives 4 and 8.
            If iBSVariable.GLDLLVar.KundenKuerzel.ToUpper.IndexOf("TELVOMEX") >= 0 Then

                Using CMD As New OdbcCommand
                    CMD.Parameters.Clear()
                    Try
                        CMD.Connection = cnnPGMDBIBS
                        ' ODBC placeholders are positional, so the parameters must be added in the
                        ' order FIRMA, first NUM1, second NUM1; their names play no part, which is
                        ' why two can share the name NUM1.
                        CMD.CommandText = "SELECT * FROM FISACH WHERE FIRMA = ? AND (NUM1 = ? OR NUM1 = ?) ORDER BY NUM1, KTO"
                        CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                        If DD_ART.Value = "A" Then
                            CMD.Parameters.Add("NUM1", OdbcType.Int).Value = 8
                        Else
                            CMD.Parameters.Add("NUM1", OdbcType.Int).Value = 4
                        End If
                        '// Provisionsgruppe 8 mit angeben
                        CMD.Parameters.Add("NUM1", OdbcType.Int).Value = 8
                        CMD.CommandType = CommandType.Text
                        daFISACH.SelectCommand = CMD
                        ' A fresh DataTable on each call means the ALL column added below does not
                        ' exist yet.
                        dtFISACH = New DataTable : dtFISACH.Clear()
                        daFISACH.Fill(dtFISACH)
                        ' An empty result in this branch shows a message dialog built from keyed
                        ' entries in ASKText, with one text line and one OK button, and returns
                        ' with FSANZ still hidden and unbound.
                        If dtFISACH.Rows.Count = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Kein Sachkonto mit der Ertragsgruppe '8' und/oder '4' gefunden?")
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
                    Catch ex As Exception
                        Dim ExFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        Exit Sub
                    End Try

                End Using


            Else
                Using CMD As New OdbcCommand
                    CMD.Parameters.Clear()
                    Try
                        CMD.Connection = cnnPGMDBIBS
                        CMD.CommandText = "SELECT * FROM FISACH WHERE FIRMA = ? ORDER BY KTO"
                        CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA

                        CMD.CommandType = CommandType.Text
                        daFISACH.SelectCommand = CMD
                        dtFISACH = New DataTable : dtFISACH.Clear()
                        daFISACH.Fill(dtFISACH)
                        ' Here an empty result returns without a message, again leaving FSANZ
                        ' hidden and without a data source.
                        If dtFISACH.Rows.Count = 0 Then
                            Exit Sub
                        End If
                    Catch ex As Exception
                        Dim ExFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        Exit Sub
                    End Try

                End Using
            End If

        Catch ex As Exception
        End Try

        ' // ALL - Spalte bilden und Füllen zum Finden -
        dtFISACH.Columns.Add("ALL", GetType(String))
        ' ALL joins account number and name, e.g. KTO "4400" and BEZ "Erlöse" give "4400Erlöse",
        ' so a single filter on ALL can match either.
        For i = 0 To dtFISACH.Rows.Count - 1
            With dtFISACH.Rows(i)
                .Item("ALL") = .Item("KTO") & .Item("BEZ")
            End With
        Next

        ' The view starts with an empty RowFilter, showing every row; it is kept in dvFISACH so
        ' later searches can filter it.
        dvFISACH = New DataView(dtFISACH)
        dvFISACH.RowFilter = ""
        FSANZ.DataSource = dvFISACH
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub FSANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FSANZ.KeyDown
        ' While StartMerker is set, key presses are ignored.
        If StartMerker = True Then Exit Sub

        ' Each navigation key is mapped to the matching grid action and marked handled, so the
        ' grid's own handling of the key does not also run.
        Select Case e.KeyValue
            Case Keys.Up
                FSANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True

            Case Keys.Down
                FSANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True

            Case Keys.Right
                FSANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                e.Handled = True

            Case Keys.Left
                FSANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True

            Case Keys.PageDown
                FSANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True

            Case Keys.PageUp
                FSANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True

            Case Keys.Home
                FSANZ.PerformAction(UltraGridAction.FirstCellInGrid, False, False)
                e.Handled = True

            Case Keys.End
                FSANZ.PerformAction(UltraGridAction.LastCellInGrid, False, False)
                e.Handled = True

            Case Keys.Enter
                Try
                    ' At level 3 the account goes into the active cell of RDANZ; the Exit Select
                    ' below skips the KOST focus at the end.
                    If ebene = 3 Then
                        ' A blank account number leaves without changing anything.
                        If iBSStr(FSANZ.ActiveRow.Cells("KTO").Value).Trim = "" Then
                            Exit Sub
                        End If
                        RDANZ.ActiveCell.Value = iBSStr(FSANZ.ActiveRow.Cells("KTO").Value).Trim
                        ' SUCHEN is called with an empty search text, then the row whose KTO
                        ' equals the value just written is activated, selected and scrolled into
                        ' view; rows passed before the match are deactivated and deselected, rows
                        ' after it are left as they are.
                        SUCHEN(dvFISACH, "", False)

                        '// Grid positionieren
                        For Each Row As UltraGridRow In FSANZ.Rows
                            If iBSStr(RDANZ.ActiveCell.Value).Trim = iBSStr(Row.Cells("KTO").Value).Trim Then
                                Row.Activated = True
                                Row.Selected = True
                                FSANZ.ActiveRowScrollRegion.ScrollRowIntoView(FSANZ.ActiveRow)
                                Exit For
                            End If
                            Row.Activated = False
                            Row.Selected = False

                        Next
                        ' Update commits the edited cell to RDANZ's active row.
                        RDANZ.PerformAction(UltraGridAction.Update, False, False)
                        e.Handled = True
                        Exit Select
                    Else
                        ' At other levels the account is only taken over when ELKO already holds a
                        ' value; with an empty ELKO nothing is copied, but focus still moves to
                        ' KOST.
                        If ELKO.Value = "" Then
                        Else
                            ELKO.Value = iBSStr(FSANZ.ActiveRow.Cells("KTO").Value).Trim
                            ' A positive SL_UST is copied into USTNR; zero or empty keeps the
                            ' current USTNR.
                            If iBSInt(FSANZ.ActiveRow.Cells("SL_UST").Value) > 0 Then
                                USTNR.Value = iBSInt(FSANZ.ActiveRow.Cells("SL_UST").Value)
                            End If
                            SUCHEN(dvFISACH, "", False)
                            For Each Row As UltraGridRow In FSANZ.Rows
                                If iBSStr(Row.Cells("KTO").Value).Trim = iBSStr(ELKO.Value).Trim Then
                                    Row.Activated = True
                                    Row.Selected = True
                                    FSANZ.ActiveRowScrollRegion.ScrollRowIntoView(FSANZ.ActiveRow)
                                    Exit For

                                End If
                                Row.Activated = False
                                Row.Selected = False
                            Next
                        End If
                    End If
                Catch ex As Exception
                End Try


                ' Reached after the non-level-3 branch and also after any exception swallowed
                ' above in either branch, e.g. when FSANZ has no active row.
                KOST.Focus()
                e.Handled = True


        End Select
    End Sub

    Private Sub FSANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles FSANZ.ClickCell
        ' Clicks are ignored while StartMerker is set or when no row is active.
        If StartMerker = True Then Exit Sub

        If FSANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If
        ' At level 2 a click takes the account into ELKO unconditionally, unlike Enter, which
        ' first requires ELKO to be non-empty.
        If ebene = 2 Then
            ELKO.Value = FSANZ.ActiveRow.Cells("KTO").Value

            If iBSInt(FSANZ.ActiveRow.Cells("SL_UST").Value) > 0 Then
                USTNR.Value = iBSInt(FSANZ.ActiveRow.Cells("SL_UST").Value)
            End If
        Else
            Try
                ' At other levels the account goes into the SAK cell of RDANZ's active row,
                ' whereas Enter at level 3 writes whichever RDANZ cell is active; an error such as
                ' no active row in RDANZ is swallowed.
                RDANZ.ActiveRow.Cells("SAK").Value = (FSANZ.ActiveRow.Cells("KTO").Value)
            Catch ex As Exception

            End Try
        End If
    End Sub

End Class
