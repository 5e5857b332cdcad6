' Event handlers for the GLADRESSEN form lay out its Infragistics grids and combos, react to edits
' in the group grid, build a postal address text, and fill address rows with status tooltips and
' exemption data. The ugGruppen layout handler adds the unbound XSUCHEN column and decides which
' band-0 and band-1 columns are editable. The CellChange handler then relies on those column keys
' to filter child rows or tick IN_KLZW. Several handlers read shared form state: KeineEvents,
' NurAnzeigen, iBSEbene, the m_PrgEinst settings, the dtSTATUS table and the cnnPGMDBIBS
' connection. Most handlers pass exceptions to Fehlermeldung with the current stack trace instead
' of letting them leave the event.
Option Strict Off
Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports CYLARIA.ENTW.iBS

Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Right-clicking a grid row makes it the active and selected row; other mouse buttons pass
    ''' through unchanged.
    ''' </summary>
    Private Sub ugAnzeige_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ugAnzeige.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim eUIElement As UIElement = ugAnzeige.DisplayLayout.UIElement.ElementFromPoint(New System.Drawing.Point(e.X, e.Y))
            If Not eUIElement Is Nothing Then
                ' GetContext with True also searches the ancestors of the element that was hit, so
                ' a cell, its text or the row selector all resolve to the same row; headers and
                ' empty space give Nothing.
                Dim roRow As UltraGridRow = TryCast(eUIElement.GetContext(GetType(UltraGridRow), True), UltraGridRow)
                If Not roRow Is Nothing Then
                    ' Placeholder empty rows and summary rows are not data rows, so they are never
                    ' activated.
                    If roRow.IsEmptyRow = False AndAlso roRow.IsSummaryRow = False Then
                        roRow.Activated = True
                        roRow.Selected = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lays out the country drop-down with no headers, sorted ascending by T_LKZ, and shows only
    ''' the T_LKZ and LKZ columns.
    ''' </summary>
    Private Sub ucboLKZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboLKZ.InitializeLayout

        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = HeaderStyle.Standard
        e.Layout.Bands(0).SortedColumns.Add("T_LKZ", False)

        Dim ColEnum As Infragistics.Win.UltraWinGrid.ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator
        While ColEnum.MoveNext
            Dim col As UltraGridColumn = ColEnum.Current
            Select Case col.Key.ToUpper
                Case "T_LKZ"
                    ' Starting at width 1 lets PerformAutoResize set the width from the text of
                    ' the visible rows rather than from any earlier width.
                    col.Width = 1
                    col.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    col.CellAppearance.TextHAlign = HAlign.Left
                    col.Header.Appearance.TextHAlign = HAlign.Left
                Case "LKZ"
                    ' Equal minimum and maximum lock LKZ at 50 pixels, so the auto-resize below
                    ' cannot change its width.
                    col.Width = 50
                    col.MinWidth = col.Width
                    col.MaxWidth = col.Width
                    col.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    col.CellAppearance.TextHAlign = HAlign.Left
                    col.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    ' Any other column from the data source stays loaded but hidden.
                    col.Hidden = True
            End Select
        End While

        Dim ColumnIndex As Integer = 0

        ' The key lookups throw if the data source has no T_LKZ or LKZ column, and this handler
        ' has no Try block, so such an exception leaves the event.
        e.Layout.Bands(0).Columns("T_LKZ").Header.VisiblePosition = ColumnIndex
        ColumnIndex += 1

        e.Layout.Bands(0).Columns("LKZ").Header.VisiblePosition = ColumnIndex
        ColumnIndex += 1
    End Sub

    ''' <summary>
    ''' Two cases are handled. Typing in the XSUCHEN cell of a group row filters that group's child
    ''' rows and returns. Entering ANZAHL in a child row ticks its IN_KLZW box. That case and every
    ''' other edit then fall through to the edit-level step.
    ''' </summary>
    Private Sub ugGruppen_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugGruppen.CellChange
        Try
            ' Nothing happens while KeineEvents is set or dtGLADRES holds no row, and in
            ' NurAnzeigen mode edits are ignored altogether.
            If KeineEvents = False AndAlso dtGLADRES.Rows.Count > 0 Then
                If NurAnzeigen = True Then Exit Sub

                If Not ugGruppen.ActiveRow Is Nothing AndAlso ugGruppen.ActiveRow.Band.Index = 0 AndAlso ugGruppen.ActiveCell.Column.Key.ToUpper = "XSUCHEN" Then
                    ' The filter is a case-insensitive substring match on INHALT_BEZ. With
                    ' children Berlin, Oberhausen and Köln, typing "ber" keeps the first two and
                    ' hides Köln. An empty search shows every child again, because every string
                    ' contains the empty string.
                    For Each uGRow As UltraGridRow In ugGruppen.ActiveRow.ChildBands(0).Rows
                        uGRow.Hidden = False
                        ' ActiveCell.Text is read because, during CellChange, the typed text is
                        ' not yet committed to the cell value.
                        If iBSStr(uGRow.Cells("INHALT_BEZ").Value).ToUpper.Contains(iBSStr(ugGruppen.ActiveCell.Text).ToUpper) = False Then uGRow.Hidden = True
                    Next
                    ' Returning here keeps search typing from raising the edit level below.
                    Exit Sub
                End If

                If Not ugGruppen.ActiveRow Is Nothing AndAlso ugGruppen.ActiveRow.Band.Index = 1 AndAlso ugGruppen.ActiveCell.Column.Key.ToUpper = "ANZAHL" Then
                    ' Entering a count sets the same row's IN_KLZW flag to True.
                    e.Cell.Row.Cells("IN_KLZW").Value = True
                End If

                ' The level is raised to 2 only when it is still below 2 and the record already
                ' has an IDENT above 0; for IDENT 0 the level stays as it is.
                If Me.iBSEbene < 2 Then
                    If CLng(uneIDENT.Value) > 0 Then
                        Me.iBSEbene = 2
                        Ebene()
                    Else
                    End If
                End If
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Configures both bands of the group tree. Band 0 shows the group name and the XSUCHEN search
    ''' box. Band 1 shows the IN_KLZW check, the subgroup name and the optional ANZAHL count.
    ''' </summary>
    Private Sub ugGruppen_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugGruppen.InitializeLayout
        Try
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
            e.Layout.Override.RowFilterMode = UltraWinGrid.RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = UltraWinGrid.HeaderClickAction.SortSingle
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.AllowAddNew = AllowAddNew.No
            e.Layout.Override.AllowDelete = DefaultableBoolean.False
            ' In NurAnzeigen mode the whole grid is read-only, which also covers the columns
            ' enabled below.
            If NurAnzeigen = True Then
                e.Layout.Override.AllowUpdate = DefaultableBoolean.False
            Else
                e.Layout.Override.AllowUpdate = DefaultableBoolean.True
            End If
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
            e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.None
            e.Layout.Override.HeaderStyle = HeaderStyle.Default
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single
            e.Layout.Override.HeaderStyle = HeaderStyle.Standard

            iBSuGrid_InitializeFilterRow(ugGruppen)

            ' XSUCHEN is unbound and must exist before the column loop so it receives its width
            ' and edit rights there; CellChange depends on this key.
            e.Layout.Bands(0).Columns.Add("XSUCHEN")

            ' The second argument of SortedColumns.Add is the descending flag. With this setting,
            ' groups are ordered by MIT_ZUORDNUNG descending, then by name ascending within equal
            ' values.
            If m_PrgEinst.SortGruppen = "MIT_ZUORDNUNG" Then
                e.Layout.Bands(0).SortedColumns.Add("MIT_ZUORDNUNG", True)
            End If
            e.Layout.Bands(0).SortedColumns.Add("GRUPPEN_BEZ", False)

            e.Layout.Bands(0).ScrollTipField = "GRUPPEN_BEZ"
            e.Layout.Bands(0).ColHeadersVisible = False

            Dim ColEnum As Infragistics.Win.UltraWinGrid.ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator
            While ColEnum.MoveNext
                Dim col As UltraGridColumn = ColEnum.Current
                ' Every column starts disabled, and the Select Case re-enables only the columns
                ' meant for input.
                col.CellActivation = Activation.Disabled
                Select Case col.Key.ToLower
                    Case "gruppen_bez"
                        col.Header.Caption = ""
                        col.Width = 1
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left

                    Case "xsuchen"
                        col.Header.Caption = ""
                        col.Width = 100
                        col.MinWidth = col.Width
                        col.MaxWidth = col.Width
                        col.CellActivation = Activation.AllowEdit
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left

                    Case Else
                        col.Hidden = True
                End Select
            End While

            Dim ColumnIndex As Integer = 0

            e.Layout.Bands(0).Columns("GRUPPEN_BEZ").Header.VisiblePosition = ColumnIndex
            ColumnIndex += 1

            e.Layout.Bands(0).Columns("XSUCHEN").Header.VisiblePosition = ColumnIndex
            ColumnIndex += 1

            e.Layout.Bands(1).Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

            ' With the IN_KLZW setting, subgroups flagged True are listed before unflagged ones,
            ' each part sorted by INHALT_BEZ.
            If m_PrgEinst.SortUntergruppen = "IN_KLZW" Then
                e.Layout.Bands(1).SortedColumns.Add("IN_KLZW", True)
            End If
            e.Layout.Bands(1).SortedColumns.Add("INHALT_BEZ", False)
            e.Layout.Bands(1).ScrollTipField = "INHALT_BEZ"
            e.Layout.Bands(1).ColHeadersVisible = False

            Dim ColEnum1 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = e.Layout.Bands(1).Columns.GetEnumerator
            While ColEnum1.MoveNext
                Dim col As UltraGridColumn = ColEnum1.Current
                col.CellActivation = Activation.Disabled
                ' TabStop is cleared for every child column first, so the Tab key stops only at
                ' the columns that re-enable it: IN_KLZW and ANZAHL.
                col.TabStop = False
                Select Case col.Key.ToLower
                    Case "in_klzw"
                        col.Header.Caption = ""
                        col.Width = 25
                        col.MinWidth = col.Width
                        col.MaxWidth = col.Width
                        col.CellActivation = Activation.AllowEdit
                        col.TabStop = True
                        col.CellAppearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.TextHAlign = HAlign.Center

                    Case "inhalt_bez"
                        col.Header.Caption = ""
                        col.Width = 1
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left

                    Case "anzahl"
                        ' ANZAHL is hidden unless the customer abbreviation equals one specific
                        ' value. It is configured either way, so its position below still
                        ' resolves.
                        If iBSVariable.GLDLLVar.KundenKuerzel <> "MUSTER+PARTNER" Then
                            col.Hidden = True
                        End If

                        col.Header.Caption = ""
                        col.Width = 50
                        ' Counts are limited to 0 through 999, which matches the three-digit input
                        ' mask.
                        col.MinValue = 0
                        col.MaxValue = 999
                        col.MaskInput = "nnn"
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.MinWidth = col.Width
                        col.MaxWidth = col.Width
                        col.CellActivation = Activation.AllowEdit
                        col.TabStop = True
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left

                    Case Else
                        col.Hidden = True

                End Select
            End While

            ' Visible positions restart at 0 because each band orders its own columns.
            ColumnIndex = 0

            e.Layout.Bands(1).Columns("IN_KLZW").Header.VisiblePosition = ColumnIndex
            ColumnIndex += 1

            e.Layout.Bands(1).Columns("INHALT_BEZ").Header.VisiblePosition = ColumnIndex
            ColumnIndex += 1

            e.Layout.Bands(1).Columns("ANZAHL").Header.VisiblePosition = ColumnIndex
            ColumnIndex += 1

            ' Grid texts are translated last, so any earlier exception, such as a missing column
            ' key, skips the translation.
            iBSTranslateGrid(ugGruppen)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the salutation drop-down with one visible ANREDE column, sorted ascending.
    ''' </summary>
    Private Sub ucboANREDE_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboANREDE.InitializeLayout

        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = HeaderStyle.Standard
        e.Layout.Bands(0).SortedColumns.Add("ANREDE", False)

        Dim ColEnum As Infragistics.Win.UltraWinGrid.ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator
        While ColEnum.MoveNext
            Dim col As UltraGridColumn = ColEnum.Current
            Select Case col.Key.ToUpper
                Case "ANREDE"
                    col.Width = 1
                    ' MaxLength caps the ANREDE column at 10 characters.
                    col.MaxLength = 10
                    col.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    col.CellAppearance.TextHAlign = HAlign.Left
                    col.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    col.Hidden = True
            End Select
        End While

        Dim ColumnIndex As Integer = 0

        e.Layout.Bands(0).Columns("ANREDE").Header.VisiblePosition = ColumnIndex
        ColumnIndex += 1
    End Sub

    ''' <summary>
    ''' Rebuilds utePostAnschrift from the address fields, one CRLF-terminated line per part, and
    ''' replaces any text already there.
    ''' </summary>
    Private Sub btnPOSTInit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPOSTInit.Click
        Try
            utePostAnschrift.Text = ""

            ' The salutation, NAME2, NAME3 and NAME4 lines are added only when not blank. NAME1
            ' and the street always produce a line, even when empty.
            If iBSStr(ucboANREDE.Text).Trim <> "" Then
                utePostAnschrift.Text &= iBSStr(ucboANREDE.Text).TrimEnd & vbCrLf
            End If

            If uteVNAME.Text.Trim <> "" Then
                ' First name and NAME1 share a line: first name "A." and NAME1 "Beispiel" give "A.
                ' Beispiel".
                utePostAnschrift.Text &= uteVNAME.Text.TrimEnd & " "
            End If
            utePostAnschrift.Text &= uteNAME1.Text.TrimEnd & vbCrLf

            If uteNAME2.Text.Trim <> "" Then
                utePostAnschrift.Text &= uteNAME2.Text.ToString.TrimEnd & vbCrLf
            End If

            If uteNAME3.Text.Trim <> "" Then
                utePostAnschrift.Text &= uteNAME3.Text.ToString.TrimEnd & vbCrLf
            End If

            If uteNAME4.Text.Trim <> "" Then
                utePostAnschrift.Text &= uteNAME4.Text.ToString.TrimEnd & vbCrLf
            End If

            utePostAnschrift.Text &= uteSTR.Text.TrimEnd & vbCrLf

            ' In LKZ mode the country code is put in front of the postal code: code "AT", postal
            ' code "1010" and town "Wien" give "AT 1010 Wien". The prefix is skipped when no
            ' country is chosen or the code equals PostanschriftOhneLand.
            If m_PrgEinst.Postanschrift = "LKZ" AndAlso Not ucboLKZ.Value Is Nothing AndAlso m_PrgEinst.PostanschriftOhneLand <> iBSStr(ucboLKZ.Value).TrimEnd Then
                utePostAnschrift.Text &= iBSStr(ucboLKZ.Value).TrimEnd & " "
            End If
            utePostAnschrift.Text &= utePLZ_STR.Text.TrimEnd & " " & uteORT.Text.TrimEnd & vbCrLf

            ' In LAND mode the combo's displayed text, upper-cased, becomes a separate last line
            ' instead, with the same PostanschriftOhneLand exclusion; a blank display text adds
            ' nothing.
            If m_PrgEinst.Postanschrift = "LAND" AndAlso Not ucboLKZ.Value Is Nothing AndAlso m_PrgEinst.PostanschriftOhneLand <> iBSStr(ucboLKZ.Value).TrimEnd Then
                If iBSStr(ucboLKZ.Text).Trim <> "" Then
                    utePostAnschrift.Text &= iBSStr(ucboLKZ.Text).Trim.ToUpper & vbCrLf
                End If
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs for each row as it is created or refreshed. It sets tooltips and, for address rows,
    ''' copies the latest exemption data into the FS_ cells.
    ''' </summary>
    Private Sub ugAnzeige_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugAnzeige.InitializeRow
        Dim cmdIDENT As Odbc.OdbcCommand = Nothing
        Dim drIDENT As Odbc.OdbcDataReader = Nothing
        Try
            ' dtSTATUS is shared by every row, so this filter is temporary and the Finally block
            ' clears it again. The tooltip is set only when exactly one status row matches; with
            ' no match or several matches the cell keeps its previous tooltip. Contact rows
            ' (band 1, GLADAP) have no status.
            If e.Row.Band.Index = 0 Then dtSTATUS.DefaultView.RowFilter = "STATUS='" & e.Row.Cells("STATUS").Value.ToString & "'"
            If e.Row.Band.Index = 0 AndAlso dtSTATUS.DefaultView.Count = 1 Then
                e.Row.Cells("STATUS").ToolTipText = dtSTATUS.DefaultView(0).Item("T_STATUS").ToString
            End If

            ' The XADAP tooltips are set only at first initialization, not on re-initialization.
            If e.ReInitialize = False Then
                If e.Row.Band.Index = 0 Then
                    e.Row.Cells("XADAP").ToolTipText = "Neuer Ansprechpartner"
                ElseIf e.Row.Band.Index = 1 Then
                    e.Row.Cells("XADAP").ToolTipText = "Ansprechpartner ändern"
                End If
            End If

            If e.Row.Band.Index = 0 Then
                ' Only rows whose XANZ_GLFREISTELLUNG count is above 0 trigger a database query;
                ' all others skip it.
                If iBSInt(e.Row.Cells("XANZ_GLFREISTELLUNG").Value) > 0 Then
                    cmdIDENT = New Odbc.OdbcCommand
                    ' The connection is not opened here, so cnnPGMDBIBS must already be open when
                    ' rows are initialized.
                    cmdIDENT.Connection = cnnPGMDBIBS
                    cmdIDENT.CommandText = "SELECT * FROM GLFREISTELLUNG WHERE IDENT = ? " & _
                        "  AND ART = 'J' ORDER BY GUELTIG_BIS DESC"
                    cmdIDENT.CommandType = CommandType.Text
                    ' ODBC binds "?" placeholders by position, and the parameter name plays no
                    ' part in matching.
                    cmdIDENT.Parameters.Add("IDENT", Odbc.OdbcType.Numeric).Value = iBSLng(e.Row.Cells("IDENT").Value)
                    drIDENT = cmdIDENT.ExecuteReader()

                    ' Only the first row is read. With the descending GUELTIG_BIS order, that is
                    ' the type-J exemption that ends latest. When none exists, the FS_ cells keep
                    ' whatever they held.
                    If drIDENT.Read Then
                        ' Nothing for a Date is its default value, so only dates later than that
                        ' are copied; all others become DBNull.
                        If iBSDate(drIDENT("GUELTIG_VON")) > Nothing Then
                            e.Row.Cells("FS_GUELTIG_VON").Value = iBSDate(drIDENT("GUELTIG_VON"))
                        Else
                            e.Row.Cells("FS_GUELTIG_VON").Value = DBNull.Value
                        End If

                        If iBSDate(drIDENT("GUELTIG_BIS")) > Nothing Then
                            e.Row.Cells("FS_GUELTIG_BIS").Value = iBSDate(drIDENT("GUELTIG_BIS"))
                        Else
                            e.Row.Cells("FS_GUELTIG_BIS").Value = DBNull.Value
                        End If

                        ' A FIN_NR of 0 or less is stored as DBNull, which leaves the cell empty.
                        If iBSInt(drIDENT("FIN_NR")) > 0 Then
                            e.Row.Cells("FS_FIN_NR").Value = iBSInt(drIDENT("FIN_NR"))
                        Else
                            e.Row.Cells("FS_FIN_NR").Value = DBNull.Value
                        End If

                        e.Row.Cells("FS_STEUER_NR").Value = iBSStr(drIDENT("STEUER_NR"))
                        e.Row.Cells("FS_SICHERHEITS_NR").Value = iBSStr(drIDENT("SICHERHEITS_NR"))
                    End If
                End If
            End If

            ' Update commits the cells written above to the underlying row, for rows in both
            ' bands.
            e.Row.Update()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
        Finally
            ' Runs even after an error, so the status filter never stays on the shared view, and
            ' the reader and command are always released.
            dtSTATUS.DefaultView.RowFilter = ""
            If Not drIDENT Is Nothing AndAlso Not drIDENT.IsClosed Then
                drIDENT.Close()
            End If
            If Not cmdIDENT Is Nothing Then
                cmdIDENT.Dispose()
            End If
        End Try
    End Sub
End Class
