' Builds and drives the REANZ grid, which lists a project and its reference projects from KABPRO,
' and switches between the two tree views. L_ZEIGE_RLV reads the current project PROJEKT_NR for
' company PR_FIRMA and fills a DataTable. Depending on tsm_REF_ALL, it adds either the project's
' own reference plus the numbers held in PROREF, or every project of the company, and binds the
' result through dvREANZ. Picking a row with Enter or a mouse click copies its POV value into
' PROJEKT_REF and PROJEKT_REO, sets rltre and calls L_RO_TREE; the first click after the grid
' scrolls is swallowed through nichts_machen. L_ANZ_UM flips P_TREE and rebuilds the trees in an
' order that depends on the new state.
Imports GL
Imports GL.GLModule
Imports System.Data.Odbc
Imports System.Runtime.CompilerServices
Imports Infragistics.Win.UltraWinEditors
Imports System.Data
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents
Imports Infragistics.Documents.Excel
Imports GL.iBSTranslate
Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Loads the main project row first, then fills dt in a loop where ir = 0 handles the project's
    ''' own REFERENZ and ir = 1 to 10 handles further projects, and finally binds dt through
    ''' dvREANZ.
    ''' </summary>
    Private Sub L_ZEIGE_RLV()
        REANZ.DataSource = Nothing
        REANZ.DisplayLayout.ValueLists.Clear()

        ' The Using block disposes cmd and da on every path out, including each Exit Sub taken
        ' after an error.
        Using cmd As New OdbcCommand, da As New OdbcDataAdapter
        Dim pdata As New DataTable
        Dim dt As New DataTable
        ' All five columns are strings. InitializeLayout shows only POV and BEZ, and ALL holds POV
        ' and BEZ concatenated without a separator, so "P100" and "Halle" give "P100Halle".
        dt.Columns.Add("POV", GetType(String))
        dt.Columns.Add("BEZ", GetType(String))
        dt.Columns.Add("ANS", GetType(String))
        dt.Columns.Add("OZ_", GetType(String))
        dt.Columns.Add("ALL", GetType(String))
        ' Binding the empty table here means that if the main project is not found (the early exit
        ' below), the grid shows an empty list rather than stale rows.
        REANZ.DataSource = dt

        Dim Pnr As String = ""
        Dim Pbez As String = ""
        'Hauptprojekt einlesen
        Try


            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            ' The ? placeholders are positional, so the parameters must be added in the same order
            ' as they appear in the SQL.
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = Data.CommandType.Text

            da.SelectCommand = cmd
            pdata = New DataTable
            da.Fill(pdata)
            ' With no main project row there is nothing to list; pdata.Rows(0) is read unguarded
            ' further down, so this exit is required.
            If pdata.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim fme As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Exit Sub
        End Try

        ' Pnr and Pbez are kept so the main project row can be added again after its reference
        ' row.
        Pnr = iBSStr(pdata.Rows(0)("NUMMER")).Trim
        Pbez = iBSStr(pdata.Rows(0)("KUBEZ1")).Trim

        ' The grid is unbound again, so any Exit Sub from here on leaves REANZ with no data source
        ' until a later successful run.
        REANZ.DataSource = Nothing
        REANZ.DisplayLayout.ValueLists.Clear()
        Dim ir As Integer = 0

        ' When tsm_REF_ALL is checked, the whole company list is appended after the main project
        ' and its reference, so those two can appear twice.
        If tsm_REF_ALL.Checked Then
            Try
                For ir = 0 To 10
                    If ir = 0 Then
                        ' An empty REFERENZ means the project has no reference, so only the main
                        ' project is listed and it becomes PROJEKT_REF itself.
                        If iBSStr(pdata.Rows(ir)("REFERENZ")).Trim = "" Then
                            Dim nr As DataRow = dt.NewRow
                            nr("POV") = Pnr
                            nr("BEZ") = Pbez
                            nr("OZ_") = ""
                            nr("ALL") = nr("POV") & nr("BEZ")
                            dt.Rows.Add(nr)
                            PROJEKT_REF = Pnr
                        Else
                            Try
                                cmd.Parameters.Clear()
                                cmd.Connection = cnnPGMKAIBS
                                cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                ' The second query reuses cmd and da, so the parameters are
                                ' cleared first to keep only the two placeholders' values.
                                cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(pdata.Rows(ir)("REFERENZ")).Trim
                                cmd.CommandType = Data.CommandType.Text

                                da.SelectCommand = cmd
                                pdata.Clear()
                                pdata = New DataTable
                                da.Fill(pdata)
                                If pdata.Rows.Count > 0 Then
                                    Dim nr As DataRow = dt.NewRow
                                    nr("POV") = iBSStr(pdata.Rows(0)("NUMMER")).Trim
                                    nr("BEZ") = iBSStr(pdata.Rows(0)("KUBEZ1")).Trim
                                    nr("OZ_") = ""
                                    nr("ALL") = nr("POV") & nr("BEZ")
                                    dt.Rows.Add(nr)
                                    ' ir is always 0 in this branch, so this reads the referenced
                                    ' project's own number from its single result row.
                                    PROJEKT_REF = iBSStr(pdata.Rows(ir)("NUMMER")).Trim
                                End If
                            Catch ex As Exception
                                Dim fme As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                                Exit Sub
                            Finally
                            End Try

                            ' The main project row is added after the referenced one, so the
                            ' reference is listed first; for example, P200 referring to P100 gives
                            ' the rows P100 then P200.
                            Dim nu As DataRow = dt.NewRow
                            nu("POV") = Pnr
                            nu("BEZ") = Pbez
                            nu("OZ_") = ""
                            nu("ALL") = nu("POV") & nu("BEZ")
                            dt.Rows.Add(nu)
                        End If

                    Else
                        Try
                            cmd.Parameters.Clear()
                            cmd.Connection = cnnPGMKAIBS
                            ' This query selects every project of the company ordered by number.
                            ' Its only placeholder is FIRMA, which is the first parameter added.
                            cmd.CommandText = "SELECT NUMMER,KUBEZ1 FROM KABPRO WHERE FIRMA = ? ORDER BY NUMMER"
                            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROREF(ir - 1)
                            cmd.CommandType = Data.CommandType.Text

                            da.SelectCommand = cmd
                            pdata = New DataTable
                            da.Fill(pdata)
                            If pdata.Rows.Count > 0 Then
                                ' L_PB_ANZ is called with "EIN" and the row count before the loop,
                                ' and each added row advances UPB by one step.
                                L_PB_ANZ("EIN", pdata.Rows.Count)
                                For ix = 0 To pdata.Rows.Count - 1
                                    Me.UPB.PerformStep()
                                    Dim nr As DataRow = dt.NewRow
                                    nr("POV") = iBSStr(pdata.Rows(ix)("NUMMER")).Trim
                                    nr("BEZ") = iBSStr(pdata.Rows(ix)("KUBEZ1")).Trim
                                    nr("OZ_") = ""
                                    nr("ALL") = nr("POV") & nr("BEZ")
                                    dt.Rows.Add(nr)
                                Next
                                ' Setting ir to 100 ends the For loop, because Next raises it to
                                ' 101, which is past 10. The company list is therefore added once;
                                ' if the query returns no rows, the loop simply runs again with
                                ' the next ir.
                                ir = 100
                            End If
                        Catch ex As Exception
                            Dim fme As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                            Exit Sub
                        End Try

                    End If
                Next

            Catch ex As Exception
                Dim fme As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                Exit Sub
            End Try
        Else
            Try
                For ir = 0 To 10
                    If ir = 0 Then
                        ' This is the same reference handling as above, except that PROJEKT_REF is
                        ' left unchanged in this branch.
                        If iBSStr(pdata.Rows(0)("REFERENZ")).Trim = "" Then
                            Dim nr As DataRow = dt.NewRow
                            nr("POV") = Pnr
                            nr("BEZ") = Pbez
                            nr("OZ_") = ""
                            nr("ALL") = nr("POV") & nr("BEZ")
                            dt.Rows.Add(nr)

                        Else
                            Try
                                cmd.Parameters.Clear()
                                cmd.Connection = cnnPGMKAIBS
                                cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(pdata.Rows(0)("REFERENZ")).Trim
                                cmd.CommandType = Data.CommandType.Text

                                da.SelectCommand = cmd
                                pdata.Clear()
                                pdata = New DataTable
                                da.Fill(pdata)
                                If pdata.Rows.Count > 0 Then
                                    Dim nr As DataRow = dt.NewRow
                                    nr("POV") = iBSStr(pdata.Rows(0)("NUMMER")).Trim
                                    nr("BEZ") = iBSStr(pdata.Rows(0)("KUBEZ1")).Trim
                                    nr("OZ_") = ""
                                    nr("ALL") = nr("POV") & nr("BEZ")
                                    dt.Rows.Add(nr)
                                End If
                            Catch ex As Exception
                                Dim fme As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                                Exit Sub
                            Finally
                            End Try

                            Dim nu As DataRow = dt.NewRow
                            nu("POV") = Pnr
                            nu("BEZ") = Pbez
                            nu("OZ_") = ""
                            nu("ALL") = nu("POV") & nu("BEZ")
                            dt.Rows.Add(nu)
                        End If

                    Else
                        ' PROREF(0) to PROREF(9) correspond to ir = 1 to 10; empty entries are
                        ' skipped, so each non-empty entry adds at most one row.
                        If PROREF(ir - 1) = "" Then
                            Continue For
                        Else
                            Try
                                cmd.Parameters.Clear()
                                cmd.Connection = cnnPGMKAIBS
                                cmd.CommandText = "SELECT NUMMER,KUBEZ1 FROM KABPRO WHERE FIRMA = ? AND NUMMER = ? ORDER BY NUMMER"
                                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROREF(ir - 1)
                                cmd.CommandType = Data.CommandType.Text

                                da.SelectCommand = cmd
                                pdata = New DataTable
                                da.Fill(pdata)
                                ' A PROREF number with no matching KABPRO row is silently left out
                                ' of the list.
                                If pdata.Rows.Count > 0 Then
                                    Dim nr As DataRow = dt.NewRow
                                    nr("POV") = iBSStr(pdata.Rows(0)("NUMMER")).Trim
                                    nr("BEZ") = iBSStr(pdata.Rows(0)("KUBEZ1")).Trim
                                    nr("OZ_") = ""
                                    nr("ALL") = nr("POV") & nr("BEZ")
                                    dt.Rows.Add(nr)
                                End If
                            Catch ex As Exception
                                Dim fme As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                                Exit Sub
                            End Try
                        End If
                    End If
                Next
            Catch ex As Exception
                Dim fme As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                Exit Sub
            End Try

        End If

        ' L_PB_ANZ is called with "AUS" and 0 on both branches once the list is complete.
        L_PB_ANZ("AUS", 0)

        ' Binding through the field dvREANZ instead of dt itself gives other code a DataView whose
        ' RowFilter can be changed; it starts empty, so every row is shown.
        dvREANZ = New DataView(dt)
        dvREANZ.RowFilter = ""
        REANZ.DataSource = dvREANZ

        REANZ.Show()
        End Using
    End Sub
    ''' <summary>
    ''' Arrow keys are mapped onto grid row navigation so that left and right also move between
    ''' rows. Enter commits the active row as the reference project.
    ''' </summary>
    Private Sub REANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles REANZ.KeyDown

        Select Case e.KeyValue
            ' Up and left move to the row above; down and right move to the row below. The down
            ' and right calls pass True for both flags, while up and left pass False.
            Case 38 ' Up-Arrow
                REANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case 40 ' Down-Arrow
                REANZ.PerformAction(UltraGridAction.BelowRow, True, True)
                e.Handled = True
            Case 39 ' right-Arrow
                REANZ.PerformAction(UltraGridAction.BelowRow, True, True)
                e.Handled = True
            Case 37 ' left-Arrow
                REANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case Keys.PageDown
                REANZ.PerformAction(UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case Keys.PageUp
                REANZ.PerformAction(UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            ' Tab, End, Home and all other keys are not marked handled, so the grid processes them
            ' as usual.
            Case Keys.Tab

            Case Keys.Enter
                ' Without an active row there is no POV value to take, so Enter does nothing.
                If REANZ.ActiveRow Is Nothing Then Exit Sub
                PROJEKT_REF = iBSStr(REANZ.ActiveRow.Cells("POV").Value).Trim
                ' PROJEKT_REO is kept equal to PROJEKT_REF before L_RO_TREE runs, with rltre set
                ' to True, exactly as the mouse click path does.
                PROJEKT_REO = PROJEKT_REF
                rltre = True
                L_RO_TREE()
                ' Focus moves to ROANZ so the keyboard continues in the tree that was just
                ' rebuilt.
                ROANZ.Focus()
            Case Keys.End
            Case Keys.Home
            Case Else
        End Select
    End Sub
    Private Sub REANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles REANZ.MouseClick
        ' nichts_machen is set by AfterRowRegionScroll, so the first click after a scroll only
        ' clears the flag and does not change the selection.
        If nichts_machen = True Then
            nichts_machen = False
        Else
            Try
                ' When ActiveRow is Nothing, reading Cells throws, and the Catch falls back to the
                ' main project PROJEKT_NR.
                PROJEKT_REF = iBSStr(REANZ.ActiveRow.Cells("POV").Value).Trim
                PROJEKT_REO = PROJEKT_REF
            Catch ex As Exception
                PROJEKT_REF = PROJEKT_NR
                PROJEKT_REO = PROJEKT_REF
            End Try
            rltre = True
            L_RO_TREE()
        End If
    End Sub
    Private Sub REANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles REANZ.AfterRowRegionScroll
        ' This marks the scroll so that the next MouseClick, often caused by the scrollbar itself,
        ' is ignored once.
        nichts_machen = True
    End Sub
    Private Sub REANZ_GotFocus(sender As Object, e As System.EventArgs) Handles REANZ.GotFocus
        ' Each time the grid gains focus, SUEIN is shown and given a width of 200.
        SUEIN.Visible = True
        SUEIN.Width = 200
    End Sub
    ''' <summary>
    ''' Lays out a single flat band in which only POV and BEZ are visible, with one row selectable
    ''' at a time, and then applies the active row colours and translation.
    ''' </summary>
    Private Sub REANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles REANZ.InitializeLayout
        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)
            band.LevelCount = 1

            band.GroupHeadersVisible = False
            ' Putting every column into the one group T1, whose header is hidden, keeps the
            ' columns on a single level (LevelCount 1).
            band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' MaxSelectedRows 1 together with RowSelect makes a click always select exactly the
            ' single row whose POV is read by the click and Enter handlers.
            e.Layout.Override.MaxSelectedRows = 1

            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnAllSelectedRows
            REANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            REANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Dim column As UltraGridColumn
            Dim ENUM1 As ColumnEnumerator = band.Columns.GetEnumerator

            While ENUM1.MoveNext
                column = ENUM1.Current
                ' Every column starts as NoEdit; the POV and BEZ cases below override this with
                ' AllowEdit.
                column.CellActivation = Activation.NoEdit
                column.Group = band.Groups("T1")

                Select Case column.Key.ToLower
                    Case Is = "pov"
                        column.Header.Caption = "Kennung"
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        column.Width = 100
                        column.CellActivation = Activation.AllowEdit
                        column.CellAppearance.TextHAlign = HAlign.Center
                        column.CellAppearance.ForeColor = TLANZ_FARBE_V
                        column.CellAppearance.BackColor = TLANZ_FARBE_H
                        column.AllowRowFiltering = DefaultableBoolean.Default
                        column.Level = 0
                    Case Is = "bez"
                        column.Header.Caption = "Referenzprojekt"
                        column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        column.Width = 200
                        column.CellActivation = Activation.AllowEdit
                        column.CellAppearance.TextHAlign = HAlign.Center
                        column.CellAppearance.ForeColor = TLANZ_FARBE_V
                        column.CellAppearance.BackColor = TLANZ_FARBE_H
                        column.AllowRowFiltering = DefaultableBoolean.Default
                        column.Level = 0
                    ' ANS, OZ_ and ALL fall here; they stay in the DataTable but are hidden and
                    ' cannot be brought back through the column chooser.
                    Case Else
                        column.Hidden = True
                        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            End While

            Dim sp_anz As Integer = 0

            ' POV is fixed at visible position 0 and BEZ at position 1, whatever the column order
            ' in dt.
            e.Layout.Bands(0).Columns("POV").Header.VisiblePosition = sp_anz
            sp_anz = sp_anz + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = sp_anz
            sp_anz = sp_anz + 1

        Catch ex As Exception
            ' An error here exits before the active row colours and iBSTranslateGrid are applied.
            Dim fme As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Exit Sub
        End Try

        Try
            Dim row_af As Infragistics.Win.UltraWinGrid.UltraGridOverride
            ' Every band of the layout gets the active row colours AKT_ZEILE_V and AKT_ZEILE_H.
            For Each ubd As UltraGridBand In REANZ.DisplayLayout.Bands
                row_af = ubd.Override
                row_af.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                row_af.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                row_af = Nothing
            Next
        Catch ex As Exception
            Dim fme As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Exit Sub
        End Try

        ' Translation runs last, so the captions set above are the ones that get translated.
        iBSTranslateGrid(REANZ)
    End Sub
    ''' <summary>
    ''' Toggles P_TREE and rebuilds the views. Both branches first unbind OZANZ, and the tree that
    ''' is built last differs between the two states.
    ''' </summary>
    Private Sub L_ANZ_UM()
        OZANZ.DataSource = Nothing

        ' P_TREE true switches to false: L_OZ_TREE is built first, then L_RO_TREE with rltre
        ' False.
        If P_TREE Then
            P_TREE = False
            L_OZ_TREE()
            rltre = False
            L_RO_TREE()
        Else
            ' P_TREE false switches to true: L_RO_TREE is rebuilt with rltre True before KABPOS is
            ' read and L_OZ_TREE is built.
            P_TREE = True
            rltre = True
            L_RO_TREE()
            Dim cmd As New OdbcCommand
            Try
                cmd.Connection = cnnPGMKAIBS
                ' OZ is bound as Char, so the greater-than comparison and the ORDER BY both follow
                ' string ordering of the OZ text.
                cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmd.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                cmd.CommandType = Data.CommandType.Text
                daKABPOS.SelectCommand = cmd

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                Dim poz As String = ""
                ' Rows are passed in OZ order to KAS113_LSHIFT, and the loop stops at the first
                ' row after which G_POS is non-empty. With no rows, the G_ values are not touched
                ' at all.
                For iz = 0 To dtKABPOS.Rows.Count - 1
                    poz = iBSStr(dtKABPOS.Rows(iz)("OZ"))
                    KAS113.KAS113_LSHIFT(poz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    If G_POS <> "" Then Exit For
                Next
                ' L_OZ_TREE runs after the G_ values have been set by the loop above.
                L_OZ_TREE()
            Catch ex As Exception
                Dim fme As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                Exit Sub
            Finally
                ' This command is created outside a Using block, so Finally disposes it on success
                ' and after an error alike.
                If Not cmd Is Nothing Then cmd.Dispose()
            End Try
        End If

    End Sub
End Class
