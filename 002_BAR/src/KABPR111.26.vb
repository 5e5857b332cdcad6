' Provides this form's per-user menu setup and an address lookup grid that fills name and id
' fields. One routine reads the current user's settings row for program "MENUE" from KAVOR,
' creating it if absent, and shows four menu items only where a feature flag and a "T" entry in
' that row's DRVOR text both allow it. The other runs a case-insensitive LIKE search on GLADRES by
' NAME1 and shows the hits in ADANZ in place of SAANZ. While ADANZ is shown, the shared AKT_FELD
' value decides which pair of name and id fields each activated row is copied into and where Enter
' sends focus. The grid's layout handler fixes which columns appear, their order and colors, then
' applies any saved layout.
Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Loads the menu settings into the shared dtKAVOR and sets the visibility of tsm_KAL,
    ''' tsm_KABGO115, tsm_MAS and tsm_KABRK300 from them.
    ''' </summary>
    Private Sub L_HOLE_BM()
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR" _
            & " WHERE PROGRAMM = ?" _
            & " and BENUTZER = ?"
            ' ODBC binds "?" placeholders by position, not by name, so PROGRAMM has to be added
            ' before BENUTZER to match the WHERE clause.
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "MENUE"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            ' dtKAVOR is a shared field reused on every call, so it is cleared first; otherwise
            ' Fill would append to rows loaded earlier.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives insert, update and delete statements from the select above; they
            ' have to be in place before the Update below writes a newly created row.
            Dim daKAVOR_BFL As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = daKAVOR_BFL.GetInsertCommand(True)
            daKAVOR.UpdateCommand = daKAVOR_BFL.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = daKAVOR_BFL.GetDeleteCommand(True)

            Dim BM As String = ""
            ' A user without a settings row gets one at once with empty DRVOR, so the next call
            ' finds it; in that case BM stays empty for the checks below.
            If dtKAVOR.Rows.Count = 0 Then
                Dim ZR As DataRow = dtKAVOR.NewRow
                ZR.Item("DRVOR") = BM
                ZR.Item("PROGRAMM") = "MENUE"
                ZR.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(ZR)
                daKAVOR.Update(dtKAVOR)
            Else
                Try
                    ' A failing conversion, for example a null DRVOR, is swallowed so BM keeps its
                    ' empty value and the visibility checks still run.
                    BM = dtKAVOR.Rows(0).Item("DRVOR")
                Catch be As Exception
                End Try
            End If

            ' Each item is visible only if its feature flag is True and its entry in BM, trimmed,
            ' equals "T". For example, FM_KAL True with a KAL entry of " T " makes tsm_KAL
            ' visible, while FM_KAL False hides it whatever BM holds.
            If FM_KAL = True Then
                If iBSStr(GetItemID(BM, "KAL")).Trim = "T" Then
                    tsm_KAL.Visible = True
                Else
                    tsm_KAL.Visible = False
                End If
            Else
                tsm_KAL.Visible = False
            End If

            ' The AUS entry controls tsm_KABGO115, not an item named after it.
            If FM_AUS = True Then
                If iBSStr(GetItemID(BM, "AUS")).Trim = "T" Then
                    tsm_KABGO115.Visible = True
                Else
                    tsm_KABGO115.Visible = False
                End If
            Else
                tsm_KABGO115.Visible = False
            End If

            If FM_MAS = True Then
                If iBSStr(GetItemID(BM, "MAS")).Trim = "T" Then
                    tsm_MAS.Visible = True
                Else
                    tsm_MAS.Visible = False
                End If
            Else
                tsm_MAS.Visible = False
            End If

            ' The ALF entry controls tsm_KABRK300.
            If FM_ALF = True Then
                If iBSStr(GetItemID(BM, "ALF")).Trim = "T" Then
                    tsm_KABRK300.Visible = True
                Else
                    tsm_KABRK300.Visible = False
                End If
            Else
                tsm_KABRK300.Visible = False
            End If

        Catch ex As Exception
            ' Errors are passed to Fehlermeldung with the current stack trace. Items set before
            ' the failure keep their new visibility, and the rest keep whatever they had.
            Dim st As New StackTrace
            Dim daten As String = ""
            Dim FMs As New Fehlermeldung(st, ex, False, daten)
            Exit Sub
        Finally
            ' Runs on success and after the Exit Sub in the catch alike.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Because name is ByRef, the caller's variable ends up holding the lowercased search pattern.
    ''' For example, "Meier" becomes "meier%" (starts with) when tsm_ADR_SUANF is checked and
    ''' "%meier%" (contains) when it is not. Lowercasing both sides makes the match
    ''' case-insensitive.
    ''' </summary>
    Private Sub L_HOLE_AD(ByRef name As String)
        ' The grid is unbound first, so it stays empty when nothing is found or the query fails.
        ADANZ.DataSource = Nothing
        Dim cmd As New Odbc.OdbcCommand

        name = name.ToLower
        If tsm_ADR_SUANF.Checked = True Then
            name = name & "%"
        Else
            name = "%" & name & "%"
        End If

        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT * FROM GLADRES" _
            & " WHERE LOWER(NAME1) LIKE ?" _
            & " ORDER BY NAME1"
            cmd.Parameters.Add("NAME1", Odbc.OdbcType.Char).Value = name
            cmd.CommandType = CommandType.Text
            daGLADRES.SelectCommand = cmd

            ' A new table is created for each search rather than cleared, so no rows or columns
            ' from an earlier search carry over.
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)
            ' With no hits, ASKText is built as keyed entries: only the message T0 and the button
            ' B0 "OK" have text, and BI is "F". DollarStatus is 0 during ASK and -1 afterwards.
            ' The grid is not shown.
            If dtGLADRES.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Anschriften gefunden!")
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
                DollarStatus = -1
                Exit Sub
            End If
            ' ADNR receives the hit count, for example 3 when three addresses match.
            ADNR = dtGLADRES.Rows.Count

        Catch ex As Exception
            Dim st As New StackTrace
            Dim daten As String = ""
            Dim FMs As New Fehlermeldung(st, ex, False, daten)
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
        ' This is reached only after a successful search with at least one row. It swaps the SAANZ
        ' view for ADANZ and, if tsm_PVANZ_alt is checked, also hides PVANZ_alt.
        Try
            ADANZ.DataSource = dtGLADRES
            ADANZ.Show()
            SAANZ.Hide()
            If tsm_PVANZ_alt.Checked = True Then PVANZ_alt.Hide()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim daten As String = ""
            Dim FMs As New Fehlermeldung(st, ex, False, daten)

        End Try

    End Sub

    ''' <summary>
    ''' While StartMerker is True all keys are ignored here. Navigation keys are turned into grid
    ''' actions and marked handled so the grid does not move a second time. Right and Left move in
    ''' tab order, so they continue across the end of a row.
    ''' </summary>
    Private Sub ADANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles ADANZ.KeyDown
        If StartMerker = True Then
            Exit Sub
        End If

        Select Case e.KeyValue
            Case Keys.Up
                ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell)
                e.Handled = True
            Case Keys.Down
                ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell)
                e.Handled = True
            Case Keys.Right
                ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab)
                e.Handled = True
            Case Keys.Left
                ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab)
                e.Handled = True
            Case Keys.PageDown
                ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell)
                e.Handled = True
            Case Keys.PageUp
                ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell)
                e.Handled = True
            Case Keys.Home
                ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInGrid)
                e.Handled = True
            Case Keys.End
                ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInGrid)
                e.Handled = True
            ' Enter returns focus to the field named by AKT_FELD; for "BIETER" that is the name
            ' field H_BIETER. Any other AKT_FELD value does nothing. Enter is not marked handled.
            Case Keys.Enter
                If AKT_FELD = "BAUHERR" Then
                    BAUHERR.Focus()
                ElseIf AKT_FELD = "PLANUNG" Then
                    PLANUNG.Focus()
                ElseIf AKT_FELD = "BIETER" Then
                    H_BIETER.Focus()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' A double click acts like Tab and moves to the next cell.
    ''' </summary>
    Private Sub ADANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ADANZ.MouseDoubleClick
        ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab)
    End Sub

    ''' <summary>
    ''' Every row activation, including moves made by the arrow keys above, copies the trimmed NAME1
    ''' into the name field and IDENT as an integer into the id field. The pairs are
    ''' BAUHERR/BAUHERR1, PLANUNG/BAUHERR2 and H_BIETER/BIETER, so the form updates while the user
    ''' browses and Enter only returns focus.
    ''' </summary>
    Private Sub ADANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles ADANZ.AfterRowActivate
        If ADANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If
        If AKT_FELD = "BAUHERR" Then
            BAUHERR.Value = iBSStr(ADANZ.ActiveRow.Cells("NAME1").Value).Trim()
            BAUHERR1.Value = iBSInt(ADANZ.ActiveRow.Cells("IDENT").Value)

        ElseIf AKT_FELD = "PLANUNG" Then
            PLANUNG.Value = iBSStr(ADANZ.ActiveRow.Cells("NAME1").Value).Trim()
            BAUHERR2.Value = iBSInt(ADANZ.ActiveRow.Cells("IDENT").Value)

        ElseIf AKT_FELD = "BIETER" Then
            H_BIETER.Value = iBSStr(ADANZ.ActiveRow.Cells("NAME1").Value).Trim()
            BIETER.Value = iBSInt(ADANZ.ActiveRow.Cells("IDENT").Value)

        End If
    End Sub

    ''' <summary>
    ''' With zebra colors on, alternating colors come from iBSuGrid_InitFarben; otherwise cells get
    ''' no borders and vertically centered text.
    ''' </summary>
    Private Sub ADANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ADANZ.InitializeLayout

        If BAR_Global.ZEBRA_EIN Then
            iBSuGrid_InitFarben(ADANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V2, BAR_Global.POANZ_FARBE_H2)
        Else
            e.Layout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
            e.Layout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        Try
            With e.Layout.Bands(0)
                'Column-Group Structure
                'Group 1
                .LevelCount = 1
                ' All columns go into the single group T1 on one level, with group headers hidden,
                ' so they form one flat row.
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' At most one row can be selected.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never
                Dim COL As Infragistics.Win.UltraWinGrid.UltraGridColumn
                'Column-Group-Strukture
                For Each COL In .Columns
                    COL.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    COL.Group = .Groups("T1")
                    Select Case COL.Key.ToLower
                        Case "ident"
                            COL.Header.Caption = "Id._Nr."
                            COL.Width = 50
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            COL.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            If BAR_Global.ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                COL.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            COL.Level = 0
                        Case "name1"
                            COL.Header.Caption = "Name 1"
                            COL.Width = 200
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            COL.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            If BAR_Global.ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                COL.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            COL.Level = 0
                        Case "name2"
                            COL.Header.Caption = "Name 2"
                            COL.Width = 200
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            COL.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            If BAR_Global.ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                COL.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            COL.Level = 0
                        Case "name3"
                            COL.Header.Caption = "Name 3"
                            COL.Width = 200
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            COL.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            If BAR_Global.ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                COL.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            COL.Level = 0
                        Case "name4"
                            COL.Header.Caption = "Name 4"
                            COL.Width = 200
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            COL.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            If BAR_Global.ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                COL.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            COL.Level = 0
                        Case "str"
                            COL.Header.Caption = "Straße"
                            COL.Width = 200
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            COL.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            If BAR_Global.ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                COL.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            COL.Level = 0
                        Case "ort"
                            COL.Header.Caption = "Ort"
                            COL.Width = 200
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            COL.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            If BAR_Global.ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                COL.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            COL.Level = 0
                        Case "konto_deb"
                            COL.Header.Caption = "KdNr"
                            COL.Width = 50
                            COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            COL.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            If BAR_Global.ZEBRA_EIN = False Then
                                COL.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                COL.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            COL.Level = 0
                        Case Else
                            COL.Hidden = True
                            COL.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next
                ' feldpos hands out consecutive visible positions. The IDENT option gives IDENT 0,
                ' NAME1 1 through ORT 6. The NAME option gives NAME1 0 through ORT 5, then IDENT
                ' 6. If KdNr is also checked, KONTO_DEB gets 7. If neither ordering option is
                ' checked, the default order remains and KONTO_DEB would get 0.
                Dim feldpos As Integer
                feldpos = 0
                If tsm_AD_ALL_IDENT.Checked = True Then
                    ' These lookups use uppercase keys; a column missing from the result throws
                    ' and lands in the catch below, skipping the remaining setup.
                    e.Layout.Bands(0).Columns("IDENT").Header.VisiblePosition = feldpos
                    feldpos += 1
                    e.Layout.Bands(0).Columns("NAME1").Header.VisiblePosition = feldpos
                    feldpos += 1
                    e.Layout.Bands(0).Columns("NAME2").Header.VisiblePosition = feldpos
                    feldpos += 1
                    e.Layout.Bands(0).Columns("NAME3").Header.VisiblePosition = feldpos
                    feldpos += 1
                    e.Layout.Bands(0).Columns("NAME4").Header.VisiblePosition = feldpos
                    feldpos += 1
                    e.Layout.Bands(0).Columns("STR").Header.VisiblePosition = feldpos
                    feldpos += 1
                    e.Layout.Bands(0).Columns("ORT").Header.VisiblePosition = feldpos
                    feldpos += 1
                ElseIf tsm_AD_ALL_NAME.Checked = True Then
                    e.Layout.Bands(0).Columns("NAME1").Header.VisiblePosition = feldpos
                    feldpos += 1
                    e.Layout.Bands(0).Columns("NAME2").Header.VisiblePosition = feldpos
                    feldpos += 1
                    e.Layout.Bands(0).Columns("NAME3").Header.VisiblePosition = feldpos
                    feldpos += 1
                    e.Layout.Bands(0).Columns("NAME4").Header.VisiblePosition = feldpos
                    feldpos += 1
                    e.Layout.Bands(0).Columns("STR").Header.VisiblePosition = feldpos
                    feldpos += 1
                    e.Layout.Bands(0).Columns("ORT").Header.VisiblePosition = feldpos
                    feldpos += 1
                    e.Layout.Bands(0).Columns("IDENT").Header.VisiblePosition = feldpos
                    feldpos += 1
                End If
                If tsm_AD_ALL_KDNR.Checked = True Then
                    e.Layout.Bands(0).Columns("KONTO_DEB").Header.VisiblePosition = feldpos
                    feldpos += 1
                End If

            End With
        Catch ex As Exception
            Dim st As New StackTrace
            Dim daten As String = ""
            Dim FMs As New Fehlermeldung(st, ex, False, daten)

            ' Leaving here also skips the active-row colors, the saved layout and the header
            ' translation below.
            Exit Sub
        End Try
        ' With zebra colors on, the active row gets its own fore and back colors in every band.
        If BAR_Global.ZEBRA_EIN = True Then
            'Grid-Zeile
            Try
                For Each ubd As Infragistics.Win.UltraWinGrid.UltraGridBand In ADANZ.DisplayLayout.Bands
                    With ubd.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim daten As String = ""
                Dim FMs As New Fehlermeldung(st, ex, False, daten)
                Exit Sub
            End Try
        End If

        ' A saved layout is applied after the defaults above, so its settings take precedence over
        ' the positions and widths set here. Header translation runs last, after captions have
        ' been set.
        If ADANZ.iBSLayoutVerwalten = True Then
            ADANZ.iBSLayoutLaden()
        End If
        'Spracheinstellung der Überschriften
        iBSTranslateGrid(ADANZ)
    End Sub

End Class
