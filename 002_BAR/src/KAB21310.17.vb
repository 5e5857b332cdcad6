' Sets up the FOEIN grid each time its layout is initialized. The handler first applies a base
' look and selection behaviour, then walks every bound column to set its caption, width,
' alignment, colours, editability and visibility. It then sets the order in which the visible
' columns appear. These choices depend on the form-level values KABME310_FNR and ZEBRA_EIN, on
' shared colour fields and on the W1 to W5 captions. Afterwards it colours the active row,
' highlights filled ERG cells, loads a managed layout if one is enabled, and translates the grid.
' The steps run in a fixed order, and an exception in either Try block ends the handler before any
' later step runs.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Drawing.ColorTranslator

Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Handles FOEIN.InitializeLayout, so everything below runs whenever the grid builds its
    ''' layout. The loop reads KABME310_FNR for each column and again when positioning columns, so
    ''' that value must already be set before the grid is bound.
    ''' </summary>
    Private Sub FOEIN_InitializeLayout(ByVal sender As Object, e As InitializeLayoutEventArgs) Handles FOEIN.InitializeLayout

        ' With ZEBRA_EIN on, the grid and the four POANZ colours go to
        ' BAR_Subs.iBSuGrid_InitFarben. Otherwise only solid cell and row borders and vertically
        ' centred text are set here. The same flag later decides whether each column keeps the
        ' OZANZ colours or switches to the TLANZ colours.
        If BAR_Global.ZEBRA_EIN = True Then
            BAR_Subs.iBSuGrid_InitFarben(FOEIN, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            FOEIN.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            FOEIN.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            FOEIN.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If


        ' Any exception in the band and column setup is reported through GL.Fehlermeldung, and the
        ' handler then exits. In that case the active-row colours, the ERG highlighting, layout
        ' loading and translation are all skipped.
        Try

            ' Existing groups and group-by columns are cleared before the single group "T1" is
            ' added. A repeated initialization therefore starts from an empty group collection,
            ' and every column can be placed in that one group with its header hidden.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .ClearGroupByColumns()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With

            ' The group-by box is hidden and ResizeAllColumns scales the columns to fill the grid
            ' width. The widths of 80 and 20 set in the loop therefore act as relative
            ' proportions, roughly four to one. Empty rows fill any space below the data.
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.RowConnectorStyle = RowConnectorStyle.Solid
            e.Layout.Override.CellClickAction = CellClickAction.CellSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            ' Row selectors show the row index, and the selector header shows the docs_32 image on
            ' a silver selector background.
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            ' At most 100 rows can be selected at once.
            e.Layout.Override.MaxSelectedRows = 100
            e.Layout.Override.ShowInkButton = ShowInkButton.Always
            ' The form member ActiveCellBorderThickness is used here and again for the selection
            ' overlay, so the active cell border and the overlay border have the same thickness.
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = System.Drawing.Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = System.Drawing.Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = System.Drawing.Color.Blue
            FOEIN.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
            FOEIN.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            FOEIN.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
            ' Extended cell selection, together with the CellSelect click action, lets the user
            ' select ranges of cells. Those ranges are drawn with the overlay colour and border
            ' set just above.
            e.Layout.Override.SelectTypeCell = SelectType.Extended
            With e.Layout.Bands(0)
                ' Whatever is typed into ADR is upper-cased. The ADR case in the loop below sets
                ' the same casing again.
                .Columns("ADR").CharacterCasing = CharacterCasing.Upper
            End With

            FOEIN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            FOEIN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
            With e.Layout.Bands(0)
                ' Every column is first disabled and put into group T1. Only the keys matched
                ' below are made editable, apart from ERG, and any other column is hidden. The key
                ' is lower-cased before matching, so matching does not depend on the key's case.
                For Each c As UltraGridColumn In .Columns
                    c.CellActivation = Activation.Disabled
                    c.Group = .Groups("T1")

                    Select Case c.Key.ToLower
                        ' ADR is the bold, left-aligned address column and is always visible. As
                        ' in every case below, it first takes the OZANZ colours. When ZEBRA_EIN is
                        ' False these are replaced by the TLANZ colours; when it is True the OZANZ
                        ' colours remain.
                        Case "adr"
                            c.Header.Caption = "Adresse"
                            c.Width = 80
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                            c.CellActivation = Activation.AllowEdit
                            c.AllowRowFiltering = DefaultableBoolean.False
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        Case "fak"
                            c.Header.Caption = "Faktor"
                            c.Width = 80
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellAppearance.TextHAlign = HAlign.Right
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                            c.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            c.CellActivation = Activation.AllowEdit
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            ' FAK is shown only when KABME310_FNR is 23. For example, a value of 0
                            ' or 52 hides it.
                            If KABME310_FNR <> 23 Then c.Hidden = True

                        Case "we1"
                            c.Header.Caption = W1
                            c.Width = 80
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            ' When KABME310_FNR is 56, WE1 is left-aligned and its input is not
                            ' upper-cased. For every other value it is right-aligned and
                            ' upper-cased.
                            If KABME310_FNR = 56 Then
                                c.CellAppearance.TextHAlign = HAlign.Left
                            Else
                                c.CellAppearance.TextHAlign = HAlign.Right
                                c.CharacterCasing = CharacterCasing.Upper
                            End If
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                            c.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            c.CellActivation = Activation.AllowEdit
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            ' WE1 is hidden when KABME310_FNR is 21 or 22. Its position below is
                            ' still assigned, because that assignment has no condition.
                            If KABME310_FNR = 21 Or KABME310_FNR = 22 Then c.Hidden = True

                        Case "rz1"
                            c.Header.Caption = "R1"
                            c.Width = 20
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                            c.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            c.CellActivation = Activation.AllowEdit
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            ' RZ1 accepts a single character and, like every RZ column, is only 20
                            ' wide.
                            c.MaxLength = 1
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            ' RZ1 to RZ4 are shown only when KABME310_FNR is 0, which matches the
                            ' positioning block below.
                            If KABME310_FNR <> 0 Then c.Hidden = True

                        Case "we2"
                            c.Header.Caption = W2
                            c.Width = 80
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            ' When KABME310_FNR is 56, WE2 stays right-aligned but without forced
                            ' upper case. For any other value it is also upper-cased.
                            If KABME310_FNR = 56 Then
                                c.CellAppearance.TextHAlign = HAlign.Right
                            Else
                                c.CellAppearance.TextHAlign = HAlign.Right
                                c.CharacterCasing = CharacterCasing.Upper
                            End If
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                            c.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            c.CellActivation = Activation.AllowEdit
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        Case "rz2"
                            c.Header.Caption = "R2"
                            c.Width = 20
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                            c.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            c.CellActivation = Activation.AllowEdit
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            c.MaxLength = 1
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            If KABME310_FNR <> 0 Then c.Hidden = True

                        Case "we3"
                            c.Header.Caption = W3
                            c.Width = 80
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            ' KABME310_FNR is compared here with the string "56", and at the next
                            ' If with "52", where the other cases use numbers. For 56, WE3 is
                            ' centred; otherwise it is right-aligned and upper-cased.
                            If KABME310_FNR = "56" Then
                                c.CellAppearance.TextHAlign = HAlign.Center
                            Else
                                c.CellAppearance.TextHAlign = HAlign.Right
                                c.CharacterCasing = CharacterCasing.Upper
                            End If
                            ' For KABME310_FNR 52 only, the WE3 header shows a tooltip saying that
                            ' a click toggles the 'Breite 2' column.
                            If KABME310_FNR = "52" Then c.Header.ToolTipText = "Klicken, um die Spalte 'Breite 2' zu deaktivieren bzw. zu aktivieren."
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                            c.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            c.CellActivation = Activation.AllowEdit
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        Case "rz3"
                            c.Header.Caption = "R3"
                            c.Width = 20
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                            c.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            c.CellActivation = Activation.AllowEdit
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            c.MaxLength = 1
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            If KABME310_FNR <> 0 Then c.Hidden = True

                        Case "we4"
                            c.Header.Caption = W4
                            c.Width = 80
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            If KABME310_FNR = 56 Then
                                c.CellAppearance.TextHAlign = HAlign.Left
                            Else
                                c.CellAppearance.TextHAlign = HAlign.Right
                                c.CharacterCasing = CharacterCasing.Upper
                            End If
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                            c.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            c.CellActivation = Activation.AllowEdit
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            ' WE4 is hidden only for KABME310_FNR 52, while WE1 to WE3 keep their
                            ' own rules.
                            If KABME310_FNR = 52 Then c.Hidden = True

                        Case "rz4"
                            c.Header.Caption = "R4"
                            c.Width = 20
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                            c.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            c.CellActivation = Activation.AllowEdit
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            c.MaxLength = 1
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            If KABME310_FNR <> 0 Then c.Hidden = True

                        Case "we5"
                            c.Header.Caption = W5
                            c.Width = 80
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellAppearance.TextHAlign = HAlign.Right
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                            c.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            c.CellActivation = Activation.AllowEdit
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            ' WE5 is hidden for KABME310_FNR 25, 52, 54 or 56. Upper casing is
                            ' applied on the next line whatever the value.
                            If KABME310_FNR = 25 Or KABME310_FNR = 52 Or KABME310_FNR = 54 Or KABME310_FNR = 56 Then c.Hidden = True
                            c.CharacterCasing = CharacterCasing.Upper

                        Case "rz5"
                            c.Header.Caption = "R5"
                            c.Width = 20
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                            c.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            c.CellActivation = Activation.AllowEdit
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            c.MaxLength = 1
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            ' RZ5 stays visible for both 0 and 23. For 23, the test 23 <> 0 is
                            ' True but 23 <> 23 is False, so the And is False and the column is
                            ' shown. For 5, both tests are True and the column is hidden.
                            If KABME310_FNR <> 0 And KABME310_FNR <> 23 Then c.Hidden = True

                        Case "erg"
                            c.Header.Caption = "Ergebnis"
                            c.Width = 80
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.CellAppearance.TextHAlign = HAlign.Right
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                            c.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            ' ERG holds the result and stays disabled, so it is never edited. It
                            ' has no hide condition here, but it only receives a position below
                            ' when KABME310_FNR is greater than 0.
                            c.CellActivation = Activation.Disabled
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        ' Any other bound column is hidden, so only the keys listed above can
                        ' appear.
                        Case Else
                            c.Hidden = True

                    End Select

                Next
            End With

            ' i is the next free visible position. In these single-line Ifs, the colon-joined i +=
            ' 1 belongs to the Then part, so i only advances when the column is placed and
            ' optional columns leave no gaps. For KABME310_FNR 23, the order is ADR 0, FAK 1, WE1
            ' 2, WE2 3, WE3 4, WE4 5, WE5 6, RZ5 7 and ERG 8.
            Dim i As Integer = 0

            e.Layout.Bands(0).Columns("ADR").Header.VisiblePosition = i : i += 1
            If KABME310_FNR = 23 Then e.Layout.Bands(0).Columns("FAK").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("WE1").Header.VisiblePosition = i : i += 1
            ' For KABME310_FNR 0, each RZ column follows its WE column. The order is ADR 0, WE1 1,
            ' RZ1 2, WE2 3, RZ2 4, WE3 5, RZ3 6, WE4 7, RZ4 8, WE5 9 and RZ5 10, with ERG not
            ' placed.
            If KABME310_FNR = 0 Then e.Layout.Bands(0).Columns("RZ1").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("WE2").Header.VisiblePosition = i : i += 1
            If KABME310_FNR = 0 Then e.Layout.Bands(0).Columns("RZ2").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("WE3").Header.VisiblePosition = i : i += 1
            If KABME310_FNR = 0 Then e.Layout.Bands(0).Columns("RZ3").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("WE4").Header.VisiblePosition = i : i += 1
            If KABME310_FNR = 0 Then e.Layout.Bands(0).Columns("RZ4").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("WE5").Header.VisiblePosition = i : i += 1
            If KABME310_FNR = 0 Then e.Layout.Bands(0).Columns("RZ5").Header.VisiblePosition = i : i += 1
            ' For 23, RZ5 still follows WE5 even though RZ1 to RZ4 are hidden. The two RZ5
            ' conditions cannot both be true, so RZ5 is placed at most once.
            If KABME310_FNR = 23 Then e.Layout.Bands(0).Columns("RZ5").Header.VisiblePosition = i : i += 1
            ' ERG is placed last whenever KABME310_FNR is positive. Hidden WE columns such as WE4
            ' for 52 still take a position before it.
            If KABME310_FNR > 0 Then e.Layout.Bands(0).Columns("ERG").Header.VisiblePosition = i : i += 1


        Catch ex As Exception
            ' The current stack trace and the exception are passed to GL.Fehlermeldung, which is
            ' the form's common error report.
            Dim st As New StackTrace()
            Dim F As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' The active-row colouring has its own Try, so a failure here is reported separately. It
        ' still ends the handler before the ERG highlighting and the layout load.
        Try
            Dim b As UltraGridBand
            Dim ov As UltraGridOverride
            For Each b In FOEIN.DisplayLayout.Bands
                ' Each band's override gives the active row the AKT_ZEILE foreground and
                ' background colours. Clearing ov afterwards only drops the local reference before
                ' the next band.
                ov = b.Override
                'Aktuelle Zeile bekommt Farben
                ov.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                ov.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                ov = Nothing
            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try


        ' Unterscheidung KABME_FNR
        If KABME310_FNR = 0 Or KABME310_FNR = 23 Then
        Else
            'Einfach durch Grid laufen
            For Each die_zeile As UltraGridRow In Me.FOEIN.Rows
                ' These rows are walked only when KABME310_FNR is neither 0 nor 23. The ERG value
                ' is converted with iBSStr and trimmed. A blank result leaves the cell unchanged;
                ' any other value turns that cell light green, so filled results stand out.
                If GL.GLModule.iBSStr(die_zeile.Cells("ERG").Value).Trim = "" Then
                Else
                    die_zeile.Cells("ERG").Appearance.BackColor = Color.LightGreen
                End If
            Next
        End If

        ' The managed layout is loaded only when iBSLayoutVerwalten is true, and after every
        ' setting above, so whatever it applies is applied last. Translation follows, so captions
        ' such as "Adresse" and "Ergebnis" are passed to iBSTranslateGrid.
        If FOEIN.iBSLayoutVerwalten Then FOEIN.iBSLayoutLaden()
        'Sprachabhängigkeit Übersetzung
        GL.iBSTranslate.iBSTranslateGrid(FOEIN)


    End Sub


End Class
