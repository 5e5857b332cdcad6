' Shows the positions read by L_OZ_LESEN in the OZANZ grid and lets the user mark positions and
' edit their LV quantities. L_OZ_LIST copies dtKABPOS into a new DataTable, gets each display
' number from KAS113.KAS113_LSHIFT, and binds the table to the grid. Binding raises
' InitializeLayout, which sets the captions, widths, colours and which columns are editable. The
' key, mouse and sort handlers then toggle marks, open edit mode and expand or collapse rows, and
' AfterExitEditMode normalises an edited quantity before moving down the column. Two buttons open
' the PRSUCH dialog and take its choice back through PROZUF_NR.
Partial Friend Class KABKO111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hier gehts los  KABKO111 

    Private Sub L_OZ_LIST()
        Dim I As Int32
        Dim dtGRID As DataTable
        Dim VPS As Int32

        ' L_OZ_LESEN runs first because the loop below reads dtKABPOS rows 0 to HITS-1. HITS must
        ' therefore not exceed dtKABPOS.Rows.Count, or Rows(I) fails.
        L_OZ_LESEN()
        Cursor.Current = Cursors.WaitCursor

        ' These column names are the keys that InitializeLayout styles by name. OZ__ falls into
        ' its Case Else, so it is hidden but still holds the raw OZ of each row.
        dtGRID = New DataTable("PO")
        dtGRID.Columns.Add("MARK", GetType(System.Boolean))
        dtGRID.Columns.Add("DROZ", GetType(System.String))
        dtGRID.Columns.Add("KURZ", GetType(System.String))
        dtGRID.Columns.Add("LVME", GetType(System.String))
        dtGRID.Columns.Add("ME__", GetType(System.String))
        dtGRID.Columns.Add("OZ__", GetType(System.String))
        VPS = 0

        ' The progress interval grows with the row count. For example, 250 rows give I Mod 50, so
        ' the bar steps at I = 50, 100, 150 and 200, and 6000 rows give I Mod 1000.
        For I = 0 To HITS - 1
            If dtKABPOS.Rows.Count < 50 Then
                VPS = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then
                VPS = I Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                VPS = I Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                VPS = I Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                VPS = I Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                VPS = I Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                VPS = I Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                VPS = I Mod 500
            Else
                VPS = I Mod 1000
            End If

            ' I > 0 keeps the first row from counting as a step. With fewer than 50 rows VPS is
            ' always 0, so the bar steps and the form repaints on every later row.
            If VPS = 0 And I > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & I & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Me.Refresh()
            End If

            Dim PO As DataRow
            PO = dtKABPOS.Rows(I)
            ' KAS113_LSHIFT receives the raw OZ together with the shared G_ fields. G_DROZ is read
            ' straight afterwards as the text for the DROZ column.
            KAS113.KAS113_LSHIFT(dtKABPOS.Rows(I)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                                 G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ' drPO is a form field, not a local, so after the loop it still refers to the last row
            ' added.
            drPO = dtGRID.NewRow()
            ' Every position starts marked, so the user unmarks what is not wanted rather than
            ' marking what is.
            drPO("MARK") = True
            drPO("DROZ") = G_DROZ
            drPO("OZ__") = dtKABPOS.Rows(I)("OZ")
            drPO("KURZ") = dtKABPOS.Rows(I)("TEXT")
            ' The quantity is formatted with three decimals and group separators, so the column
            ' holds display text rather than a number.
            drPO("LVME") = GL.iBSDec(dtKABPOS.Rows(I)("LV_MENGE")).ToString("###,###,##0.000")
            ' The blanking only matches when the current culture renders zero as "0,000", that is,
            ' with a comma as the decimal separator.
            If drPO("LVME") = "0,000" Then drPO("LVME") = ""
            drPO("ME__") = dtKABPOS.Rows(I)("DIM")
            dtGRID.Rows.Add(drPO)

        Next
        ' With P_TRE False, OZANZ_MouseClick ignores clicks in the top 22 pixels of the grid.
        P_TRE = False
        ' Setting DataSource raises OZANZ_InitializeLayout, which lays out the columns of this
        ' table.
        OZANZ.DataSource = dtGRID

        iBS_SetStatusText("Fertig")
        Me.Refresh()
        P_SORT = ""
        OZANZ.Focus()
        Cursor.Current = Cursors.Arrow

        L_PB_ANZ("AUS", 0)

    End Sub

    Private Sub OZANZ_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.GotFocus
        iBS_SetStatusText("Wählen Sie die Position")
        Me.Refresh()
    End Sub

    Private Sub OZANZ_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown

        '
        'Zuweisungen:
        '------------
        '
        '   13 = ENTER()
        '   32 = Blank
        'Special Menuauswahl vorhanden
        Select Case e.KeyValue
            ' Enter puts the active cell into edit mode at once. Handled stops the grid from also
            ' acting on the key.
            Case 13
                ' sofort in Edit-Blasensicht wechseln   ! 17.11.2015
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
                Return

            ' Space flips MARK on the active row only and then reopens edit mode, so typing can
            ' continue in the grid.
            Case 32 ' Blank: Toggle Marke
                If OZANZ.ActiveRow Is Nothing Then Return
                If OZANZ.ActiveRow.Cells("MARK").Value = True Then
                    OZANZ.ActiveRow.Cells("MARK").Value = False
                Else
                    OZANZ.ActiveRow.Cells("MARK").Value = True
                End If
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
                Return

        End Select

    End Sub

    ''' <summary>
    ''' After editing, a value typed into LVME is normalised and focus moves to LVME in the next
    ''' row, so quantities can be entered straight down the column.
    ''' </summary>
    Private Sub OZANZ_AfterExitEditMode(sender As Object, e As EventArgs) Handles OZANZ.AfterExitEditMode

        'bei zieleingabe (von editsel_changed)
        If StartMerker = True Then Return

        Dim MyUDec As Decimal = 0
        Dim MyCol As String
        Dim MyRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Edits in any column other than LVME are ignored.
        MyCol = OZANZ.ActiveCell.Column.Key
        Select Case MyCol
            Case "LVME"
            Case Else
                Return
        End Select

        Try
            ' The value passes through the three-decimal format and back through CDec, which
            ' limits it to three decimal places. If parsing or conversion throws, MyUDec stays 0.
            MyUDec = CDec(GL.iBSDec(OZANZ.ActiveCell.Value).ToString("###,###,##0.000"))
        Catch ex As Exception
        Finally
            ' Finally always writes MyUDec, so input that cannot be read becomes 0 instead of
            ' staying as typed.
            OZANZ.ActiveCell.Value = MyUDec    ' ggf. nicht eingegebener Wert unkritisch
        End Try

        ' The row is captured first so that the move below starts from the LVME cell of the row
        ' just edited.
        MyRow = OZANZ.ActiveRow
        OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
        OZANZ.ActiveCell = MyRow.Cells("LVME")
        ' BelowCell moves to the LVME cell of the following row.
        OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)

    End Sub

    Private Sub OZANZ_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OZANZ.MouseClick
        ' Outside the P_TRE state, clicks in the top 22 pixels do nothing, so they do not toggle
        ' the active row.
        If P_TRE = False Then
            If e.Y < 22 Then Return
        End If
        If OZANZ.ActiveRow Is Nothing Then Return
        ' A single click alternates expanding and collapsing the active row, while a double click
        ' only expands it.
        If OZANZ.ActiveRow.Expanded = True Then
            OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
        Else
            OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
        End If
    End Sub


    Private Sub OZANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OZANZ.MouseDoubleClick
        OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
    End Sub

    Private Sub OZANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterRowActivate
        If OZANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If
    End Sub

    Private Sub OZANZ_BeforeSortChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles OZANZ.BeforeSortChange
        Try
            ' Only sort clicks on the top-level band are handled; child bands keep the grid's
            ' default behaviour.
            If e.Band.Index > 0 Then Return
            Dim MyGrid As Infragistics.Win.UltraWinGrid.UltraGrid = CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid)


            If e.SortedColumns.Count > 0 Then
                Dim MySort As String = ""
                Select Case e.SortedColumns(0).Key.ToUpper
                    ' A sort click on the MARK header inverts the mark of every top-level row,
                    ' marked rows becoming unmarked and the reverse.
                    Case "MARK"
                        For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                            If ROW.Cells("MARK").Value = True Then
                                ROW.Cells("MARK").Value = False
                            Else
                                ROW.Cells("MARK").Value = True
                            End If
                        Next

                End Select
            End If
        Catch ex As Exception
            ' Errors are reported through GL.Fehlermeldung and are not rethrown, so sort handling
            ' cannot break the grid.
            Dim MyFehler As New GL.Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub




    Private Sub OZANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim I As Int32

        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        Me.Refresh()

        ' With ZEBRA_EIN the colours come from iBSuGrid_InitFarben. Otherwise the cells get solid
        ' borders and fixed column colours further down.
        If ZEBRA_EIN Then    ' (E) 03.02.2015 Aufruf Subs
            iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Ansonsten unpraktisch breite Kanten
            OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            Band = e.Layout.Bands(0)
            ' All columns go into one hidden-header group T1 on a single level, so the layout
            ' stays a plain row of columns.
            Band.LevelCount = 1
            Band.Groups.Clear()
            Band.GroupHeadersVisible = False
            Band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            For Each COL As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band.Columns
                ' Every column starts read-only. Only MARK and LVME are switched to AllowEdit
                ' below, matching the two columns the key and edit handlers work with.
                COL.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                COL.Group = Band.Groups("T1")

                Select Case COL.Key.ToLower
                    Case "mark"
                        COL.Header.Caption = ""
                        COL.Header.Appearance.Image = My.Resources.opts_16    ' Icon
                        COL.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        COL.Header.ToolTipText = "Aktiviert: Positions ist markiert und wird kopiert."
                        COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        COL.Header.Appearance.BackColor = HeaderFarbe

                        COL.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        COL.Width = 20
                        COL.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not ZEBRA_EIN Then
                            COL.CellAppearance.ForeColor = TLANZ_FARBE_V
                            COL.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        COL.Level = 0
                        COL.TabStop = True

                    Case "droz"
                        ' The DROZ header shows HITS, the number of positions listed, rather than
                        ' a fixed caption.
                        COL.Header.Caption = HITS
                        COL.Width = 70
                        COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        COL.Header.Appearance.BackColor = HeaderFarbe
                        COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not ZEBRA_EIN Then    ' (N) 03.02.2015 Konstante Farben
                            COL.CellAppearance.ForeColor = OZANZ_FARBE_V
                            COL.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        COL.Level = 0

                    Case "kurz"
                        COL.Header.Caption = "Kurztext"
                        COL.Width = 190
                        COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        COL.Header.Appearance.BackColor = HeaderFarbe
                        COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not ZEBRA_EIN Then    ' (N) 03.02.2015 Konstante Farben
                            COL.CellAppearance.ForeColor = OZANZ_FARBE_V
                            COL.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        COL.Level = 0
                    Case "lvme"
                        COL.Header.Caption = "LV Menge"
                        COL.Width = 70
                        COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        COL.Header.Appearance.BackColor = HeaderFarbe
                        COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        If Not ZEBRA_EIN Then    ' (N) 03.02.2015 Konstante Farben
                            COL.CellAppearance.ForeColor = OZANZ_FARBE_V
                            COL.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        COL.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        COL.Level = 0
                    Case "me__"
                        COL.Header.Caption = "ME"
                        COL.Width = 20
                        COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        COL.Header.Appearance.BackColor = HeaderFarbe
                        COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not ZEBRA_EIN Then    ' (N) 03.02.2015 Konstante Farben
                            COL.CellAppearance.ForeColor = OZANZ_FARBE_V
                            COL.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        COL.Level = 0
                    Case Else
                        ' Any column without its own case, including OZ__, is hidden.
                        COL.Hidden = True
                End Select

            Next
            ' The visible order is set explicitly as MARK, DROZ, KURZ, LVME and then ME__,
            ' numbered 0 to 4.
            I = 0
            e.Layout.Bands(0).Columns("MARK").Header.VisiblePosition = I : I = I + 1
            e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = I : I = I + 1
            e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = I : I = I + 1
            e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = I : I = I + 1
            e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = I : I = I + 1

        Catch ex As Exception
            ' On failure the handler leaves after reporting, so translation and OZANZ.Show are
            ' skipped.
            Dim MyFehler As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        End Try

        ' In zebra mode the active row gets the AKT_ZEILE colours in every band, not only band 0.
        If ZEBRA_EIN Then    ' (E) 03.02.2015 Aufruf Subs
            Try
                For Each MyBand As Infragistics.Win.UltraWinGrid.UltraGridBand In OZANZ.DisplayLayout.Bands
                    With MyBand.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim MyFehler As New GL.Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            End Try
        End If

        ' Translation runs after the captions are set, so it works on the final header texts.
        GL.iBSTranslate.iBSTranslateGrid(OZANZ)    ' Übersetzungsfunktion aufrufen
        OZANZ.Show()

    End Sub

    ''' <summary>
    ''' Searches child bands depth first for a row whose OZ cell equals LEPO and activates the first
    ''' one found. True means the match was found among the descendants of udr.
    ''' </summary>
    Private Function L_HOLE_OZ(ByRef udr As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean
        If udr.HasChild Then
            For Each child As Infragistics.Win.UltraWinGrid.UltraGridChildBand In udr.ChildBands
                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In child.Rows
                    Dim MyOZ As String = GL.iBSStr(row.Cells("OZ").Value)
                    If GL.iBSStr(row.Cells("OZ").Value) = LEPO Then
                        row.Activated = True
                        Return True
                    Else
                        ' A child that does not match is searched recursively, and a True from
                        ' deeper levels stops every loop above it.
                        If L_HOLE_OZ(row) Then
                            Return True
                        End If
                    End If
                Next
            Next
        Else
            ' For a row without children, only the row itself is compared. It is activated on a
            ' match, and the function still falls through to return False.
            If GL.iBSStr(udr.Cells("OZ").Value) = LEPO Then
                udr.Activated = True
            End If
        End If
        Return False
    End Function

    Private Sub B_PRSUCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_PRSUCH.Click
        Dim MyDialog As New PRSUCH
        MyDialog.ShowInTaskbar = False
        ' PROZUF_NR is preset to its own name as a marker. If it still holds the marker, or is
        ' empty, after the dialog, no selection is taken.
        PROZUF_NR = "PROZUF_NR"
        Try
            ' The form is disabled while the dialog is open. Finally re-enables it even when Catch
            ' leaves early with Exit Sub.
            Me.Enabled = False
            MyDialog.ShowDialog()
            MyDialog.Dispose()
        Catch ex As Exception
            Dim MyFehler As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        If PROZUF_NR = "" Or PROZUF_NR = "PROZUF_NR" Then
            PROZUF_NR = ""
        Else
            ' A chosen value goes into H_ZIEL and focus moves there.
            H_ZIEL.Value = PROZUF_NR
            H_ZIEL.Focus()

        End If
    End Sub

    ''' <summary>
    ''' The menu entry forwards to B_Q, so it loads the project through L_HOLE_PR rather than
    ''' filling H_ZIEL.
    ''' </summary>
    Private Sub tsm_PRSUCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_PRSUCH.Click
        B_Q.PerformClick()
    End Sub

    ''' <summary>
    ''' Uses the same dialog and marker handling as B_PRSUCH_Click, but a chosen value becomes
    ''' PROJEKT_REF and is loaded by L_HOLE_PR.
    ''' </summary>
    Private Sub B_Q_Click(sender As Object, e As EventArgs) Handles B_Q.Click
        Dim MyDialog As New PRSUCH
        MyDialog.ShowInTaskbar = False
        PROZUF_NR = "PROZUF_NR"
        Try
            Me.Enabled = False
            MyDialog.ShowDialog()
            MyDialog.Dispose()
        Catch ex As Exception
            Dim MyFehler As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        If PROZUF_NR = "" Or PROZUF_NR = "PROZUF_NR" Then
            PROZUF_NR = ""
        Else
            PROJEKT_REF = PROZUF_NR
            L_HOLE_PR()
        End If
    End Sub

End Class
