' Lists folder entries in the single-column grid BAANZ and opens the chosen entry through L_ANZ_BA
' when Enter is pressed or a row is clicked. L_HOLE_BA sets Hits_BA before binding. Binding raises
' BAANZ_InitializeLayout, which writes that count into the column header. The scroll and click
' handlers share the nichts_machen flag, so the first click after a scroll opens nothing, and
' StartMerker blocks opening from both keyboard and mouse. L_HOLE_PR loads, or creates on first
' use, the user's KAVOR settings row for PROANZ and turns its DRVOR item string into the pr_
' fields and ProjektFilter.
Imports System.Data.Odbc
Imports System.IO
Imports System.Math
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "BA Akte laden"
    ''' <summary>
    ''' tsm_ANZ_BA picks the mode: checked lists the subfolders of BAUAKTE, unchecked lists the
    ''' subfolders and then the files of _ba. Each name is cut from index start, which drops the
    ''' parent path and its separator. For example, _ba "C:\Akten\123" has 12 characters, so start
    ''' is 13 and "C:\Akten\123\plan.pdf" is shown as "plan.pdf".
    ''' </summary>
    Private Sub L_HOLE_BA(ByVal _ba As String, ByVal _ok As Boolean)
        ' The grid is cleared before the _ok check, so a call with _ok False leaves it empty
        ' instead of still showing the previous folder.
        BAANZ.DataSource = Nothing

        Dim files() As String
        Dim folders() As String
        Dim start As Integer = 0
        Dim d As Integer = 0

        If _ok = False Then Exit Sub

        If tsm_ANZ_BA.Checked = True Then 'BAUAKTE
            files = Directory.GetDirectories(BAUAKTE)
            folders = Directory.GetDirectories(_ba)
            ' Names are cut relative to BAUAKTE here, because in this mode the listed entries are
            ' its subfolders.
            start = BAUAKTE.Length + 1
        Else
            start = _ba.Length + 1
            files = Directory.GetFiles(_ba)
            folders = Directory.GetDirectories(_ba)
            Try
                ' Reverses the order that GetFiles returned, so the files are shown in the
                ' opposite order.
                Array.Reverse(files)
            Catch ex As Exception
            End Try
        End If


        Dim dt As New DataTable
        dt.TableName = "BAK"
        dt.Columns.Add("BEZ", GetType(String))

        ' Counts only the entries in files, so folders listed in unchecked mode are not included.
        ' It must be set before DataSource is assigned, because InitializeLayout reads it for the
        ' caption.
        Hits_BA = files.Length

        ' Folders are added only in unchecked mode, and ahead of the files, so they appear above
        ' them.
        If tsm_ANZ_BA.Checked = False Then
            For i As Integer = 0 To folders.Length - 1
                Try
                    d = folders(i).Length
                    ' A path shorter than start would make Substring throw; the empty catch then
                    ' skips that row and keeps building the list.
                    dt.Rows.Add(folders(i).Substring(start, d - start))
                Catch ex As Exception
                End Try
            Next
        End If

        For i As Integer = 0 To files.Length - 1
            Try
                d = files(i).Length
                dt.Rows.Add(files(i).Substring(start, d - start))
            Catch ex As Exception
            End Try
        Next

        Try
            ' Assigning the table triggers BAANZ_InitializeLayout; if anything fails here, it is
            ' reported through GL.Fehlermeldung.
            BAANZ.DataSource = dt
            BAANZ.Show()
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' While StartMerker is True, every key is ignored. Navigation keys are marked handled so the
    ''' grid does not also apply its own movement. Enter is not marked handled, and it opens the
    ''' active entry through L_ANZ_BA.
    ''' </summary>
    Private Sub BAANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles BAANZ.KeyDown
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Up
                BAANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case Keys.Down
                BAANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case Keys.Right
                BAANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case Keys.Left
                BAANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
            Case Keys.PageDown
                BAANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case Keys.PageUp
                BAANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            Case Keys.Home
                BAANZ.PerformAction(UltraGridAction.FirstCellInRow, False, False)
                e.Handled = True
            Case Keys.Enter
                L_ANZ_BA()
            Case Keys.End
                BAANZ.PerformAction(UltraGridAction.LastCellInRow, False, False)
                e.Handled = True
        End Select
    End Sub

    Private Sub BAANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles BAANZ.AfterRowRegionScroll
        ' Makes BAANZ_MouseClick swallow the next click, so finishing a scroll does not open an
        ' entry.
        nichts_machen = True
    End Sub

    Private Sub BAANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles BAANZ.MouseClick
        ' The flag is reset here, so only one click is swallowed per scroll.
        If nichts_machen = True Then
            nichts_machen = False
            Exit Sub
        End If

        If StartMerker = True Then Exit Sub
        ' A click that leaves no active row opens nothing.
        If BAANZ.ActiveRow Is Nothing = True Then Exit Sub

        L_ANZ_BA()
    End Sub

#End Region

#Region "Initialisierung"
    ''' <summary>
    ''' Runs each time a table is bound, so the header count and styling are rebuilt on every
    ''' L_HOLE_BA call.
    ''' </summary>
    Private Sub BAANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles BAANZ.InitializeLayout
        ' When ZEBRA_EIN is set, iBSuGrid_InitFarben supplies alternating row colours. Otherwise
        ' the grid gets solid borders here and fixed cell colours for BEZ below.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(BAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            BAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            BAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            BAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Dim band As UltraGridBand
        Dim key As String
        Dim i As Integer

        Try
            With e.Layout
                band = .Bands(0)
                ' All columns go into the single group T1 on one level, with its group header
                ' hidden.
                band.LevelCount = 1
                band.Groups.Clear()
                band.GroupHeadersVisible = False
                band.Groups.Add("T1")

                .GroupByBox.Hidden = True
                .AutoFitStyle = AutoFitStyle.ResizeAllColumns
                .EmptyRowSettings.ShowEmptyRows = True

                .Override.RowSelectors = DefaultableBoolean.True
                .Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
                .Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                .Override.RowSelectorStyle = HeaderStyle.Standard
                .Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
                .Override.RowSelectorAppearance.BackColor = Color.Silver

                ' At most one row can be selected, which matches opening a single entry.
                .Override.MaxSelectedRows = 1
                .Override.ShowInkButton = ShowInkButton.Never

                .Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                .Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                .Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                .Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                BAANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                BAANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                BAANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                For Each col As UltraGridColumn In band.Columns
                    col.CellActivation = Activation.NoEdit
                    col.Group = band.Groups("T1")
                    key = col.Key.ToLower

                    Select Case key
                        Case "bez"
                            ' With Hits_BA = 5, the caption becomes "Bauakte [5]: " followed by
                            ' BAUAKTE, a backslash and H_BAUAKTE.Value.
                            col.Header.Caption = "Bauakte [" & Hits_BA & "]: " & BAUAKTE & "\" & H_BAUAKTE.Value
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                            col.Header.Appearance.BackColor = HeaderFarbe

                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                        ' For the table built by L_HOLE_BA, BEZ is the only column. Any other
                        ' column is hidden and left out of the column chooser.
                        Case Else
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next col

                i = 0
                ' If no BEZ column exists, this line throws; the catch reports it and exits before
                ' the saved layout is loaded and before translation.
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = i
                i += 1
            End With
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        End Try

        ' Active-row colours are set only in zebra mode; the Try exits on failure, which also
        ' skips layout loading and translation.
        If ZEBRA_EIN Then
            Try
                'ein Band
                For Each band In BAANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next band
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub
            End Try
        End If

        ' The saved layout is applied after the defaults above, so it overrides them. Translation
        ' runs last, so the final captions are the ones translated.
        If BAANZ.iBSLayoutVerwalten Then
            BAANZ.iBSLayoutLaden()
        End If

        Call GL.iBSTranslate.iBSTranslateGrid(BAANZ)

    End Sub
#End Region

    ''' <summary>
    ''' Reads this user's PROANZ filter settings from KAVOR into the pr_ fields, pr_nuka and
    ''' ProjektFilter, writing a default row first if none exists.
    ''' </summary>
    Private Sub L_HOLE_PR()   ' KAVOR
        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Try
            With cmdKAVOR

                .Connection = cnnPGMKAIBS
                ' ODBC binds ? placeholders by position, so the parameters must be added in this
                ' order.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "PROANZ"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdKAVOR

                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                ' The builder derives the insert, update and delete commands from the select, so
                ' the daKAVOR.Update below can store a new default row.
                Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

                Dim DrVor As String = ""
                ' On first use, the default item string is written to the database at once, so
                ' later calls find the row.
                If dtKAVOR.Rows.Count = 0 Then
                    Dim newDataRow As DataRow = dtKAVOR.NewRow()

                    PutItemID(DrVor, "PR_VON", "")
                    PutItemID(DrVor, "PR_BIS", "")
                    PutItemID(DrVor, "PR_VO2", "")
                    PutItemID(DrVor, "PR_BI2", "")
                    PutItemID(DrVor, "PR_VO3", "")
                    PutItemID(DrVor, "PR_BI3", "")
                    PutItemID(DrVor, "PR_VO4", "")
                    PutItemID(DrVor, "PR_BI4", "")
                    PutItemID(DrVor, "NUR_KA", "F")
                    PutItemID(DrVor, "STAT01", "")
                    PutItemID(DrVor, "STAT02", "")
                    PutItemID(DrVor, "STAT03", "")
                    PutItemID(DrVor, "STAT04", "")
                    PutItemID(DrVor, "STAT05", "")

                    newDataRow.Item("DRVOR") = DrVor
                    newDataRow.Item("PROGRAMM") = "PROANZ"
                    newDataRow.Item("BENUTZER") = AppVar.BENUTZER
                    dtKAVOR.Rows.Add(newDataRow)
                    daKAVOR.Update(dtKAVOR)
                Else
                    DrVor = dtKAVOR.Rows(0).Item("DRVOR")
                End If

                ' PR_GRUPPE, PR_GRUPPE_N, PR_VO5 and PR_BI5 are read here but are not among the
                ' defaults written above. For a freshly created row, their values are whatever
                ' GetItemID returns for an absent key.
                pr_gruppe = iBSStr(GetItemID(DrVor, "PR_GRUPPE"))
                pr_gruppe_n = iBSStr(GetItemID(DrVor, "PR_GRUPPE_N"))
                pr_von1 = iBSStr(GetItemID(DrVor, "PR_VON"))
                pr_bis1 = iBSStr(GetItemID(DrVor, "PR_BIS"))
                pr_von2 = iBSStr(GetItemID(DrVor, "PR_VO2"))
                pr_bis2 = iBSStr(GetItemID(DrVor, "PR_BI2"))
                pr_von3 = iBSStr(GetItemID(DrVor, "PR_VO3"))
                pr_bis3 = iBSStr(GetItemID(DrVor, "PR_BI3"))
                pr_von4 = iBSStr(GetItemID(DrVor, "PR_VO4"))
                pr_bis4 = iBSStr(GetItemID(DrVor, "PR_BI4"))
                pr_von5 = iBSStr(GetItemID(DrVor, "PR_VO5"))
                pr_bis5 = iBSStr(GetItemID(DrVor, "PR_BI5"))
                pr_sta1 = iBSStr(GetItemID(DrVor, "STAT01"))
                pr_sta2 = iBSStr(GetItemID(DrVor, "STAT02"))
                pr_sta3 = iBSStr(GetItemID(DrVor, "STAT03"))
                pr_sta4 = iBSStr(GetItemID(DrVor, "STAT04"))
                pr_sta5 = iBSStr(GetItemID(DrVor, "STAT05"))

                ' The flag turns on when any lower bound or any status is non-empty. Upper bounds
                ' alone never set it.
                ProjektFilter = False

                If pr_von1 <> "" Then ProjektFilter = True
                If pr_von2 <> "" Then ProjektFilter = True
                If pr_von3 <> "" Then ProjektFilter = True
                If pr_von4 <> "" Then ProjektFilter = True
                If pr_von5 <> "" Then ProjektFilter = True
                If pr_sta1 <> "" Then ProjektFilter = True
                If pr_sta2 <> "" Then ProjektFilter = True
                If pr_sta3 <> "" Then ProjektFilter = True
                If pr_sta4 <> "" Then ProjektFilter = True
                If pr_sta5 <> "" Then ProjektFilter = True
                ' These defaults are applied after the flag is computed, so they never switch the
                ' filter on. Only range 1 gets defaults; empty ranges 2 to 5 stay "".
                If pr_von1 = "" Then pr_von1 = "0"
                If pr_bis1 = "" Then pr_bis1 = "zzzzzzzzzz"

                ' Only a trimmed value of exactly "T" enables pr_nuka. The default row stores "F",
                ' which leaves it off.
                If iBSStr(GetItemID(DrVor, "NUR_KA")).Trim = "T" Then
                    pr_nuka = True
                    ProjektFilter = True
                Else
                    pr_nuka = False
                End If

            End With

        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
            ' The command is disposed whether the load succeeded or failed.
            If cmdKAVOR IsNot Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try

    End Sub


End Class
