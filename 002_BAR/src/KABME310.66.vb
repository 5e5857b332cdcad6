' Runs an incremental search over the position list. A menu command lays the search box SUEIN over
' the form and swaps the OZANZ grid for the FIANZ hit grid. Each change of the text refilters
' dvPOS through SUCHEN and rebinds FIANZ. Enter, Tab or a click in FIANZ copies the chosen row's
' OZ_ value into OZAktuell, shows OZANZ again and has L_HOLE_OZ and L_ANZ_OZ locate that row. ESC
' or F7 in either control closes the search without touching OZAktuell, and the Leave and Click
' handlers do nothing while StartMerker is set. Separately, BLATT_ValueChanged sums ERG values
' from MEANZ for the sheet number in BLATT.
Imports CYLARIA.ENTW.iBS
Imports GL.iBSTranslate
Imports GL.GLModule
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opens the search. SUEIN is placed at UPB's position and given the splitter's width. OZANZ is
    ''' hidden, and FIANZ fills the area bound to dtPOS, not dvPOS, until the first text change
    ''' rebinds it. Typed input is converted to lower case.
    ''' </summary>
    Private Sub tsm_F_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_F.Click

        SUEIN.Visible = True
        SUEIN.Width = SPLITTER_HL2.Width
        OZANZ.Hide()
        FIANZ.Show()
        FIANZ.Dock = DockStyle.Fill
        SUEIN.Location = New System.Drawing.Point(UPB.Location.X, UPB.Location.Y)

        SUEIN.Appearance.ForeColor = Color.Black
        SUEIN.Appearance.BackColor = Color.Wheat
        SUEIN.CharacterCasing = CharacterCasing.Lower
        FIANZ.DataSource = dtPOS
        SUEIN.Focus()

    End Sub

    ''' <summary>
    ''' Shows the usage hint each time the search box gets focus, and Refresh repaints so the text
    ''' appears at once.
    ''' </summary>
    Private Sub SUEIN_Enter(sender As Object, e As System.EventArgs) Handles SUEIN.Enter

        iBS_SetStatusText("Dynamisches Suchen im LV. Nach Eingabe des Suchbegriffes die gewünschte Position anklicken und anzeigen oder mit 'Enter' in die Trefferliste verzweigen. 'ESC' oder 'F7' beendet diese Funktion.")
        Refresh()

    End Sub

    Private Sub SUEIN_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown

        Dim ENTER_KEY As Boolean = False

        Try

            ' Delete, the arrow keys, page-down and Home hit empty cases and do nothing here. Tab
            ' is handled exactly like Enter.
            Select Case e.KeyValue

                Case iBS_KEY_DEL
                Case iBS_KEY_PFEIL_NACH_UNTEN
                Case iBS_KEY_PFEIL_NACH_RECHTS
                Case iBS_KEY_PFEIL_NACH_LINKS
                Case iBS_KEY_BILD_DN
                Case iBS_KEY_POS_1
                Case iBS_KEY_ENTER
                    ENTER_KEY = True
                Case iBS_KEY_TAB
                    ENTER_KEY = True

                ' F7 and ESC close the search the same way: the box is hidden and cleared and
                ' OZANZ is shown again, while OZAktuell and the OZANZ selection stay as they were.
                Case iBS_KEY_F7

                    SUEIN.Visible = False
                    SUEIN.Value = ""
                    OZANZ.Show()
                    FIANZ.Hide()

                    Exit Sub

                Case iBS_KEY_ESC

                    SUEIN.Visible = False
                    SUEIN.Value = ""
                    OZANZ.Show()
                    FIANZ.Hide()

                    Exit Sub

            End Select

            ' When the filter leaves exactly one hit, that position is opened at once. Otherwise
            ' Enter only moves the focus into the hit list.
            If ENTER_KEY Then

                ' Counts the view and reads FIANZ.Rows(0), so FIANZ is bound to dvPOS first.
                If dvPOS.Count = 1 Then

                    FIANZ.DataSource = dvPOS
                    SUEIN.Visible = False
                    SUEIN.Value = ""
                    OZANZ.Show()
                    FIANZ.Hide()
                    Try
                        ' If the OZ_ cell of the single hit cannot be read, the search is already
                        ' closed, and the method returns without selecting anything in OZANZ.
                        OZAktuell = iBSStr(FIANZ.Rows(0).Cells("OZ_").Value)
                    Catch ex As Exception

                        Exit Sub

                    End Try
                    ' Every OZANZ row is deselected first. The next loop stops at the first row
                    ' for which L_HOLE_OZ returns True, and L_ANZ_OZ is called afterwards.
                    For Each r In OZANZ.Rows
                        r.Activated = False
                        r.Selected = False
                    Next
                    For Each r In OZANZ.Rows

                        If L_HOLE_OZ(r) Then Exit For

                    Next
                    L_ANZ_OZ()

                    Exit Sub

                End If

                ' With zero or several hits and some text typed, focus moves to FIANZ. All rows
                ' are selected for 100 ms, and then only the first row is left active and
                ' selected. If FIANZ has no rows, reading Rows(0) raises an exception, which the
                ' empty Catch below absorbs, so the focus stays in FIANZ.
                If SUEIN.TextLength > 0 Then

                    FIANZ.Focus()
                    For Each r In FIANZ.Rows
                        r.Activated = True
                        r.Selected = True
                    Next
                    System.Threading.Thread.Sleep(100)
                    For Each r In FIANZ.Rows
                        r.Activated = False
                        r.Selected = False
                    Next
                    FIANZ.Rows(0).Activated = True
                    FIANZ.Rows(0).Selected = True
                    iBS_SetStatusText("Mit den Pfeiltasten die gewünschte Position wählen, dann mit 'Enter' anzeigen. Mit 'ESC' oder 'F7'  abbrechen.")
                    Refresh()

                End If

            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Refilters on every change. A leading '#' is stripped and makes the flag passed to SUCHEN
    ''' True, and any other text passes False. For example, '#12' searches '12' with True and
    ''' 'beton' searches 'beton' with False. A lone '#' or blank text returns early, so dvPOS keeps
    ''' its previous filter.
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As Object, e As System.EventArgs) Handles SUEIN.TextChanged

        Dim iBSSUCHNACH As String = iBSStr(SUEIN.Text).Trim
        Dim iBSSTARTSUCHE As Boolean = True

        If iBSSUCHNACH = "" Then Exit Sub
        If iBSSUCHNACH.Substring(0, 1) = "#" Then
            Dim iBSLaenge As Integer = iBSSUCHNACH.Length
            If iBSLaenge = 1 Then Exit Sub
            iBSSTARTSUCHE = True
            iBSSUCHNACH = iBSSUCHNACH.Substring(1, iBSLaenge - 1)
        Else
            iBSSTARTSUCHE = False
        End If
        SUCHEN(dvPOS, iBSSUCHNACH, iBSSTARTSUCHE)
        ' Rebinding after SUCHEN makes FIANZ show the view, which replaces the dtPOS binding set
        ' when the search was opened.
        FIANZ.DataSource = dvPOS

    End Sub

    ''' <summary>
    ''' Keeps a history of search terms in SUEIN's item list. On leaving, the current value is
    ''' appended unless an item with the same string form already exists. Nothing is recorded while
    ''' StartMerker is set.
    ''' </summary>
    Private Sub SUEIN_Leave(sender As Object, e As System.EventArgs) Handles SUEIN.Leave

        If StartMerker Then

            Exit Sub

        End If
        Dim iBSSUCHE As String = SUEIN.Value
        Dim iBSVORHANDEN As Boolean = False
        For i As Integer = 0 To SUEIN.Items.Count - 1
            If SUEIN.Items.All(i).ToString = iBSSUCHE Then
                iBSVORHANDEN = True
                Exit For
            End If
        Next
        If iBSVORHANDEN Then

        Else
            SUEIN.Items.Add(iBSSUCHE)
        End If

    End Sub
    ''' <summary>
    ''' A click takes the active FIANZ row only while the search box is visible and StartMerker is
    ''' not set. After that it follows the same steps as the single-hit path in SUEIN_KeyDown, but
    ''' reads ActiveRow instead of Rows(0).
    ''' </summary>
    Private Sub FIANZ_Click(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles FIANZ.Click

        If StartMerker Or SUEIN.Visible = False Then

            Exit Sub

        End If
        If FIANZ.ActiveRow Is Nothing Then Exit Sub

        SUEIN.Visible = False
        SUEIN.Value = ""
        OZANZ.Show()
        FIANZ.Hide()
        Try
            OZAktuell = iBSStr(FIANZ.ActiveRow.Cells("OZ_").Value)
        Catch ex As Exception

            Exit Sub

        End Try
        For Each r In OZANZ.Rows
            r.Activated = False
            r.Selected = False
        Next
        For Each r In OZANZ.Rows

            If L_HOLE_OZ(r) Then Exit For

        Next
        L_ANZ_OZ()

    End Sub

    ''' <summary>
    ''' Keyboard counterpart of FIANZ_Click, ignored once the search box is hidden. ESC and F7 close
    ''' the search. F6 and the navigation keys have no effect, and only Enter or Tab opens the
    ''' active row's position.
    ''' </summary>
    Private Sub FIANZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles FIANZ.KeyDown

        If SUEIN.Visible = False Then Exit Sub
        Dim ENTER_KEY As Boolean = False
        Select Case e.KeyValue

            Case iBS_KEY_DEL
            Case iBS_KEY_PFEIL_NACH_UNTEN
            Case iBS_KEY_PFEIL_NACH_RECHTS
            Case iBS_KEY_PFEIL_NACH_LINKS
            Case iBS_KEY_BILD_DN
            Case iBS_KEY_POS_1
            Case iBS_KEY_ENTER
                ENTER_KEY = True
            Case iBS_KEY_TAB
                ENTER_KEY = True

            Case iBS_KEY_ESC

                SUEIN.Visible = False
                SUEIN.Value = ""
                OZANZ.Show()
                FIANZ.Hide()

                Exit Sub

            Case iBS_KEY_F7

                SUEIN.Visible = False
                SUEIN.Value = ""
                OZANZ.Show()
                FIANZ.Hide()

                Exit Sub

            Case iBS_KEY_F6

        End Select

        ' Checked after the Select so that ESC and F7 still close the search when no row is
        ' active.
        If FIANZ.ActiveRow Is Nothing Then Exit Sub
        If Not ENTER_KEY Then Exit Sub

        SUEIN.Visible = False
        SUEIN.Value = ""
        OZANZ.Show()
        FIANZ.Hide()
        Try
            OZAktuell = iBSStr(FIANZ.ActiveRow.Cells("OZ_").Value)
        Catch ex As Exception

            Exit Sub

        End Try
        For Each r In OZANZ.Rows
            r.Activated = False
            r.Selected = False
        Next
        For Each r In OZANZ.Rows

            If L_HOLE_OZ(r) Then Exit For

        Next
        L_ANZ_OZ()

    End Sub

    ''' <summary>
    ''' Styles the hit grid when its layout is built. A single group T1 holds the visible columns
    ''' and has no group header. Cells are disabled and a click selects the whole row, with single
    ''' selection for rows and cells and none for columns. Row filtering, adding, deleting and
    ''' dropping are switched off.
    ''' </summary>
    Private Sub FIANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FIANZ.InitializeLayout

        Try

            Dim iBSGRID As iBSuGrid = Nothing
            iBSGRID = DirectCast(sender, iBSuGrid)
            Dim iBSBand As UltraGridBand = iBSGRID.DisplayLayout.Bands(0)
            iBSBand.ColHeadersVisible = True
            iBSBand.Header.Appearance.FontData.Bold = DefaultableBoolean.True
            iBSBand.Header.Appearance.FontData.Underline = DefaultableBoolean.True
            iBSBand.Layout.Appearance.ForeColor = TLANZ_FARBE_V
            iBSBand.Layout.Appearance.BackColor = TLANZ_FARBE_H
            iBSBand.Groups.Clear()
            iBSBand.Groups.Add("T1")
            iBSBand.GroupHeaderLines = 1
            iBSBand.GroupHeadersVisible = False
            e.Layout.EmptyRowSettings.ShowEmptyRows = False
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = False
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.None
            ' Border colors are assigned twice in this block, and BorderStyle twice as well. The
            ' later TLANZ_FARBE_H colors and the Solid style are the values that remain.
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.AllowAddNew = AllowAddNew.No
            e.Layout.Override.AllowDelete = DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single
            e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
            e.Layout.GroupByBox.Hidden = True
            e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
            e.Layout.BorderStyle = UIElementBorderStyle.Solid
            e.Layout.Override.MaxSelectedRows = 0
            e.Layout.Bands(0).Override.HeaderPlacement = HeaderPlacement.OncePerGroupedRowIsland
            e.Layout.EmptyRowSettings.ShowEmptyRows = False
            FIANZ.AllowDrop = False
            FIANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            FIANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Dim position As Integer

            ' Keys are compared in lower case. DOZ, TEX, MEN and ME_ get a caption, width,
            ' alignment and group T1, and OZ is hidden. Fixed cell colors are set only when
            ' ZEBRA_EIN is off, because the zebra branch below passes its colors to
            ' iBSuGrid_InitFarben instead.
            For Each spalte As UltraGridColumn In iBSBand.Columns

                spalte.CellActivation = Activation.Disabled
                For j = 0 To dtPOS.Columns.Count
                    Select Case spalte.Key.ToLower
                        Case "doz"
                            spalte.Header.Caption = "OZ"
                            spalte.Width = 100
                            spalte.CellAppearance.TextHAlign = HAlign.Left
                            spalte.Header.Appearance.TextHAlign = HAlign.Left
                            spalte.Header.Appearance.BackColor = HeaderFarbe
                            spalte.CellActivation = Activation.Disabled
                            spalte.CellClickAction = CellClickAction.RowSelect
                            If Not ZEBRA_EIN Then
                                spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                                spalte.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            spalte.AllowRowFiltering = DefaultableBoolean.False
                            spalte.Group = iBSBand.Groups.Item("T1")
                        Case "tex"
                            spalte.Header.Caption = "Kurztext"
                            spalte.Width = 200
                            spalte.CellAppearance.TextHAlign = HAlign.Left
                            spalte.Header.Appearance.TextHAlign = HAlign.Left
                            spalte.Header.Appearance.BackColor = HeaderFarbe
                            spalte.CellActivation = Activation.Disabled
                            spalte.CellClickAction = CellClickAction.RowSelect
                            If Not ZEBRA_EIN Then
                                spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                                spalte.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            spalte.AllowRowFiltering = DefaultableBoolean.False
                            spalte.Group = iBSBand.Groups.Item("T1")
                        Case "men"
                            spalte.Header.Caption = "LV Menge"
                            spalte.Width = 100
                            spalte.CellAppearance.TextHAlign = HAlign.Left
                            spalte.Header.Appearance.TextHAlign = HAlign.Center
                            spalte.Header.Appearance.BackColor = HeaderFarbe
                            spalte.CellActivation = Activation.Disabled
                            spalte.CellClickAction = CellClickAction.RowSelect
                            If Not ZEBRA_EIN Then
                                spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                                spalte.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            spalte.AllowRowFiltering = DefaultableBoolean.False
                            spalte.Group = iBSBand.Groups.Item("T1")
                        Case "me_"
                            spalte.Header.Caption = "ME"
                            spalte.Width = 40
                            spalte.CellAppearance.TextHAlign = HAlign.Left
                            spalte.Header.Appearance.TextHAlign = HAlign.Center
                            spalte.Header.Appearance.BackColor = HeaderFarbe
                            spalte.CellActivation = Activation.Disabled
                            spalte.CellClickAction = CellClickAction.RowSelect
                            If Not ZEBRA_EIN Then
                                spalte.CellAppearance.ForeColor = TLANZ_FARBE_V
                                spalte.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            spalte.AllowRowFiltering = DefaultableBoolean.False
                            spalte.Group = iBSBand.Groups.Item("T1")
                        Case "oz"

                            spalte.Hidden = True

                    End Select

                Next

            Next

            ' Fixes the display order DOZ, TEX, MEN, ME_ at positions 0 to 3. If one of these
            ' columns is absent, the lookup throws and the rest of the Try is skipped. The layout
            ' loading and translation below still run, because they sit outside the Try.
            position = 0
            iBSBand.Columns("DOZ").Header.VisiblePosition = position : position += 1
            iBSBand.Columns("TEX").Header.VisiblePosition = position : position += 1
            iBSBand.Columns("MEN").Header.VisiblePosition = position : position += 1
            iBSBand.Columns("ME_").Header.VisiblePosition = position : position += 1
            '...ZEBRAMUSTER über alle Bänder, da Gruppierung sonst nicht klappt
            If ZEBRA_EIN Then
                iBSuGrid_InitFarben(iBSGRID, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
            Else
                iBSGRID.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                iBSGRID.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                iBSGRID.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
            End If

        Catch ex As System.Exception
        End Try

        ' Runs after the defaults above, so a layout loaded when iBSLayoutVerwalten is set
        ' overrides them, and translation of the grid comes last.
        If FIANZ.iBSLayoutVerwalten Then FIANZ.iBSLayoutLaden()
        iBSTranslateGrid(FIANZ)

    End Sub

    ''' <summary>
    ''' Sums ERG over the MEANZ rows whose trimmed BNR equals the trimmed BLATT value, skipping rows
    ''' whose KZ_ is '*' or 'H'. For example, rows (BNR 3, ERG 1.5), (BNR 3, ERG 10) and (BNR 3, KZ_
    ''' H, ERG 4) give 11.5, which BL_MENGE shows as 11.500 with the current culture's separators.
    ''' With no matching row it shows 0.000.
    ''' </summary>
    Private Sub BLATT_ValueChanged(sender As Object, e As System.EventArgs) Handles BLATT.ValueChanged

        Dim ERG As Decimal = 0
        For Each R As UltraGridRow In MEANZ.Rows
            If iBSStr(R.Cells("KZ_").Value).Trim <> "*" And
                iBSStr(R.Cells("KZ_").Value).Trim <> "H" Then
                If iBSStr(R.Cells("BNR").Value).Trim = iBSStr(BLATT.Value).Trim Then
                    ERG += iBSDec(R.Cells("ERG").Value)
                End If
            End If
        Next
        BL_MENGE.Value = ERG.ToString("###,###,##0.000")

    End Sub

End Class
