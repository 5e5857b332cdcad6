' Loads the positions (KABPOS rows) of one project into the OZANZ grid and reacts to the user
' picking a row there; a separate helper formats an input expression together with its result.
' L_EIN_OZ reads the rows, either all of them or only those whose TEXT matches the SUEIN search
' term, into dtKABPOS. It then adds string columns derived from each row's OZ and binds a DataView
' to the grid, whose layout handler shows four of those columns. A click or Enter on a row passes
' that row's OZ to L_HOLE_OZ. dtKABPOS_RETT keeps the last unfiltered table so that a search with
' no hits can fall back to it.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports GL.iBSVariable
Imports GL.iBSTranslate

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Returns in _ya either the input unchanged or the input followed by "=" and _erg formatted
    ''' with three decimals. The second form is used only when an operator +, -, *, / or ^ occurs
    ''' after the first character. Each operator's IndexOf is added to _z only when it is above 0,
    ''' so a leading sign does not count. For example, "3*4" with _erg 12 finds "*" at index 1 and
    ''' yields "3*4=12.000", while "-5" or "12" is returned as is.
    ''' </summary>
    Private Sub L_ANZ_YY(ByVal _ye As String, ByVal _erg As Double, ByRef _ya As String)
        Dim _y As Integer = 0
        Dim _z As Integer = 0
        ' _ya is ByRef, so it is cleared first and callers never see an earlier value left in it.
        _ya = ""
        If _ye = "" Then
            _ya = ""
            Exit Sub
        End If
        _y = _ye.IndexOf("+") : If _y > 0 Then _z += _y
        _y = _ye.IndexOf("-") : If _y > 0 Then _z += _y
        _y = _ye.IndexOf("*") : If _y > 0 Then _z += _y
        _y = _ye.IndexOf("/") : If _y > 0 Then _z += _y
        _y = _ye.IndexOf("^") : If _y > 0 Then _z += _y
        If _z = 0 Then
            _ya = _ye
        Else
            _ya = _ye & "=" & _erg.ToString("###,###,###,##0.000")
        End If
    End Sub
    ''' <summary>
    ''' Queries KABPOS by PR_FIRMA and PROJEKT.Value, and also by the search term when SUEIN is not
    ''' empty, ordered by OZ. Each row then gets display columns, and the result is bound to OZANZ.
    ''' B_OZ_MERKER is set only when the whole load succeeds, and every early exit leaves it
    ''' unchanged.
    ''' </summary>
    Private Sub L_EIN_OZ()
        ' The grid is unbound before dtKABPOS is replaced, so it does not stay attached to the old
        ' table while the new one is filled.
        OZANZ.DataSource = Nothing
        Dim cmdSQL As New OdbcCommand
        If SUEIN.Value = "" Then
            cmdSQL.Parameters.Clear()
            Try
                With cmdSQL
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?  AND OZ > ? ORDER BY OZ"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT.Value
                    ' This fixed literal is a lower bound on OZ, so only OZ values that sort after
                    ' it in the database's string comparison are read.
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    .CommandType = CommandType.Text
                End With
                daKABPOS.SelectCommand = cmdSQL
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                ' With no rows, ASKText gets a single message line T0, one OK button B0 and the BI
                ' marker, and DollarStatus is reset before ASK. The grid is then hidden and the
                ' method returns without adding columns.
                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = "" : PutItemID(ASKText, "T0", "Keine Positionen im Projekt '" & PROJEKT.Value & "' vorhanden!")
                    PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "F") : DollarStatus = 0 : ASK() : OZANZ.Hide() : Exit Sub
                End If
                ' L_PB_ANZ is called with "EIN" and the row count before the row loop, which
                ' advances UPB once per row, and with "AUS" after binding.
                L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
            Catch ex As Exception
                ' Errors are reported through GL.Fehlermeldung and the method exits, so the grid
                ' keeps the empty DataSource set at the start.
                Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            Finally
                ' Finally also runs on the Exit Sub paths, so the command is disposed whether the
                ' query succeeds, finds nothing or throws.
                If Not cmdSQL Is Nothing Then
                    cmdSQL.Dispose()
                    cmdSQL = Nothing
                End If
            End Try
        Else
            cmdSQL.Parameters.Clear()
            Try
                With cmdSQL
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND LOWER(TEXT) LIKE ? ORDER BY OZ"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT.Value
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    ' The search term is wrapped in % wildcards, so it matches anywhere in the
                    ' lowered TEXT.
                    .Parameters.Add("TEXT", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                    .CommandType = CommandType.Text
                End With
                daKABPOS.SelectCommand = cmdSQL
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = "" : PutItemID(ASKText, "T0", "Keine Positionen mit dem Suchbegriff '" & SUEIN.Value & "' vorhanden!")
                    PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                    ' A search without hits points dtKABPOS back to the table kept by the last
                    ' unfiltered load instead of leaving an empty result.
                    PutItemID(ASKText, "BI", "!") : DollarStatus = 0 : ASK() : dtKABPOS = dtKABPOS_RETT : Exit Sub
                End If
                L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
            Catch ex As Exception
                Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            Finally
                If Not cmdSQL Is Nothing Then
                    cmdSQL.Dispose()
                    cmdSQL = Nothing
                End If
            End Try
        End If
        ' These columns are added after Fill, so they exist only in the in-memory table and are
        ' all filled as strings in the loop below.
        dtKABPOS.Columns.Add("BEZ", GetType(System.String))
        dtKABPOS.Columns.Add("ME_", GetType(System.String))
        dtKABPOS.Columns.Add("FEP", GetType(System.String))
        dtKABPOS.Columns.Add("PRO", GetType(System.String))
        dtKABPOS.Columns.Add("OZ_", GetType(System.String))
        dtKABPOS.Columns.Add("DOZ", GetType(System.String))
        dtKABPOS.Columns.Add("ST5", GetType(System.String))
        dtKABPOS.Columns.Add("ST4", GetType(System.String))
        dtKABPOS.Columns.Add("ST3", GetType(System.String))
        dtKABPOS.Columns.Add("ST2", GetType(System.String))
        dtKABPOS.Columns.Add("ST1", GetType(System.String))
        dtKABPOS.Columns.Add("POS", GetType(System.String))
        dtKABPOS.Columns.Add("IND", GetType(System.String))
        dtKABPOS.Columns.Add("ALL", GetType(System.String))
        Dim MODULO As Integer = 0
        For I As Integer = 0 To dtKABPOS.Rows.Count - 1
            UPB.PerformStep()
            With dtKABPOS.Rows(I)
                ' After this call, G_DROZ, G_ST5 to G_ST1, G_POS and G_IND are copied into the row
                ' further down in the same iteration. These shared G_ variables are reused for
                ' every row.
                KAS113.KAS113_LSHIFT(CStr(dtKABPOS.Rows(I).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                         G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND,
                         G_DROZ)

                ' Every 100th row after the first updates the status text and repaints the form.
                ' For example, 250 rows give updates at I = 100 and I = 200.
                MODULO = I Mod 100
                If MODULO = 0 And I > 0 Then
                    iBS_SetStatusText("Einlesen der Positionen ['" & I & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Call Me.Refresh()
                End If
                .Item("BEZ") = (iBSStr(dtKABPOS.Rows(I).Item("TEXT"))).Trim
                .Item("ME_") = (iBSStr(dtKABPOS.Rows(I).Item("DIM"))).Trim
                ' Both values are shown with two decimals and group separators according to the
                ' current culture, for example 1234.5 as 1,234.50.
                .Item("FEP") = (iBSDec(dtKABPOS.Rows(I).Item("EP_FAK"))).ToString("###,###,##0.00")
                .Item("PRO") = (iBSDec(dtKABPOS.Rows(I).Item("PROZENT"))).ToString("###,###,##0.00")
                .Item("OZ_") = (iBSStr(dtKABPOS.Rows(I).Item("OZ")))
                .Item("DOZ") = G_DROZ
                .Item("ST5") = G_ST5
                .Item("ST4") = G_ST4
                .Item("ST3") = G_ST3
                .Item("ST2") = G_ST2
                .Item("ST1") = G_ST1
                .Item("POS") = G_POS
                .Item("IND") = G_IND
                ' ALL is the display OZ followed directly by the short text, with no separator.
                .Item("ALL") = .Item("DOZ") & .Item("BEZ")
            End With
        Next I
        dvKABPOS = New DataView(dtKABPOS)
        dvKABPOS.RowFilter = ""
        OZANZ.DataSource = dvKABPOS
        ' This is a reference to the same table, not a copy. A later load assigns a new DataTable
        ' to dtKABPOS, so dtKABPOS_RETT keeps the old one.
        If SUEIN.Value = "" Then dtKABPOS_RETT = dtKABPOS
        L_PB_ANZ("AUS", 0)
        B_OZ_MERKER = True
    End Sub

    ''' <summary>
    ''' Scrolling, expanding and collapsing only set the shared nichts_machen flag. None of these
    ''' handlers reads it.
    ''' </summary>
    Private Sub OZANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles OZANZ.AfterRowRegionScroll
        nichts_machen = True
        Exit Sub
    End Sub

    Private Sub OZANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OZANZ.MouseDoubleClick
        ' This puts the grid into edit mode on a double click, although the layout handler makes
        ' every column NoEdit.
        Call OZANZ.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
    End Sub

    Private Sub OZANZ_AfterRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles OZANZ.AfterRowExpanded
        nichts_machen = True
        Exit Sub
    End Sub

    Private Sub OZANZ_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles OZANZ.AfterRowCollapsed
        nichts_machen = True
        Exit Sub
    End Sub

    Private Sub OZANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterCellActivate
    End Sub
    ''' <summary>
    ''' The active row's OZ_ text, a copy of the database OZ, becomes OZAktuell and is loaded with
    ''' L_HOLE_OZ. Any exception, for example when no row is active, is swallowed.
    ''' </summary>
    Private Sub OZANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles OZANZ.ClickCell
        Try
            OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ_").Value)
            Call L_HOLE_OZ(OZAktuell)
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Each arrow and paging key is mapped to a grid action and marked handled, so the grid's own
    ''' handling of that key is skipped. End and Home are not marked handled, so the grid still
    ''' processes them.
    ''' </summary>
    Private Sub OZANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles OZANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case Keys.Down
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowRow, True, True)
                e.Handled = True
            Case Keys.Right
                ' Aufklapper
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Left
                ' Aufklappen verhindern
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                e.Handled = True
            Case Keys.PageDown
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case Keys.PageUp
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            ' Enter loads the row's database OZ. If L_HOLE_OZ leaves DollarStatus below 0, the
            ' message names the row's display OZ (DOZ).
            Case Keys.Enter
                If OZANZ.ActiveRow Is Nothing Then Exit Sub
                Dim STR_OZ As String = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
                Dim STR_D_OZ As String = iBSStr(OZANZ.ActiveRow.Cells("DOZ").Value)
                Call L_HOLE_OZ(STR_OZ)
                If DollarStatus < 0 Then
                    ASKText = "" : PutItemID(ASKText, "T0", "Die Position '" & STR_D_OZ & "' ist nicht vorhanden!")
                    PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "F") : DollarStatus = 0 : ASK()
                    Exit Sub
                End If
            Case Keys.End
            Case Keys.Home
        End Select
    End Sub

    ''' <summary>
    ''' Builds a single band with one group T1 and makes every column read-only and part of that
    ''' group. It shows only DOZ, BEZ, ME_ and FEP, in that order, and hides all other columns. An
    ''' error in the first block exits early, which also skips the active-row colours, the saved
    ''' layout and the translation below.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)
            band.LevelCount = 1 ' Anzahl Ebenen festlegen
            band.Groups.Clear()
            band.ClearGroupByColumns()              '  Gruppierung raus
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never
            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh
            ' The filter row appears only when GLDLLVar.SuchzeileInGrid is set, yet each of the
            ' four visible columns turns off row filtering itself.
            If GLDLLVar.SuchzeileInGrid Then
                OZANZ.DisplayLayout.Override.FilterUIType = UltraWinGrid.FilterUIType.FilterRow
                OZANZ.DisplayLayout.Override.FilterOperatorDefaultValue = UltraWinGrid.FilterOperatorDefaultValue.Contains
            Else
                OZANZ.DisplayLayout.Override.FilterUIType = UltraWinGrid.FilterUIType.Default
                OZANZ.DisplayLayout.Override.FilterOperatorDefaultValue = UltraWinGrid.FilterOperatorDefaultValue.Default
            End If
            Dim col As UltraWinGrid.UltraGridColumn
            For Each col In band.Columns
                col.CellActivation = UltraWinGrid.Activation.NoEdit
                col.Group = band.Groups("T1")
                Select Case col.Key.ToLower
                    Case "doz"
                        col.Header.Caption = "OZ"
                        col.Width = 100
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col.CellAppearance.BackColor = OZANZ_FARBE_H
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    Case "bez"
                        col.Header.Caption = "Kurztext"
                        col.Width = 190
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col.CellAppearance.BackColor = OZANZ_FARBE_H
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    Case "me_"
                        col.Header.Caption = "ME"
                        col.Width = 30
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col.CellAppearance.BackColor = OZANZ_FARBE_H
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    Case "fep"
                        ' The unit price header adds Kürzel_WE to "EP ".
                        col.Header.Caption = "EP " & Kürzel_WE
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col.CellAppearance.BackColor = OZANZ_FARBE_H
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    Case Else
                        col.Hidden = True
                End Select
            Next
            ' Visible positions are set explicitly so that the column order does not depend on the
            ' order of the columns in the query result.
            Dim COUNT As Integer = 0
            e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = COUNT : COUNT += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = COUNT : COUNT += 1
            e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = COUNT : COUNT += 1
            e.Layout.Bands(0).Columns("FEP").Header.VisiblePosition = COUNT : COUNT += 1

        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try
        Try
            ' Active-row colours are set on every band in the layout, not only on band 0.
            For Each band As UltraGridBand In OZANZ.DisplayLayout.Bands
                With band.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next
        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        End Try
        ' Layout anwenden
        If OZANZ.iBSLayoutVerwalten = True Then Call OZANZ.iBSLayoutLaden()
        Call iBSTranslateGrid(OZANZ)
    End Sub

End Class
