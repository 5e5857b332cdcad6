' Sets up how the MEANZ grid looks and behaves when its layout is initialized, and lets the user
' pass one marked row's address on to the owning form. The layout handler first sets the colour
' scheme based on ZEBRA_EIN. It then places every column in one group, locks all cells except the
' MAR checkbox, sets captions and widths for known keys, hides the rest and fixes the visible
' order. After that it loads any saved layout and translates the grid. F5 takes the first marked
' row, stores its trimmed ADR value in AdrUeb, minimizes the form through F2 and calls the owner's
' display routine. If no row is marked, F5 shows a message through ASK.
Imports GL

Partial Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs each time MEANZ builds its layout. Any exception in the main setup block is reported
    ''' and ends the handler early. In that case the active-row colours, the saved layout and the
    ''' translation are not applied.
    ''' </summary>
    Private Sub MEANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
                    Handles MEANZ.InitializeLayout

        ' Clears the status text and repaints the form before the grid is reconfigured.
        iBS_SetStatusText("")
        Me.Refresh()

        ' ZEBRA_EIN chooses between two schemes. When it is on, the colour scheme comes from
        ' iBSuGrid_InitFarben. When it is off, borders are solid and each column gets its own fore
        ' and back colours inside the column loop below.
        If ZEBRA_EIN Then
            Call iBSuGrid_InitFarben(MEANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            MEANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            MEANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            MEANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If 'ZEBRA_EIN

        Try

            With e.Layout.Bands(0)

                ' One level and one group, T1, so every column shares a single row at level 0.
                .LevelCount = 1

                ' The groups are cleared before T1 is added, so after each initialization T1 is
                ' the only group in the band.
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True

                ' ResizeAllColumns scales all visible columns to fill the grid width. The widths
                ' set below therefore act as relative proportions, not fixed pixel sizes.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns 'Immer alle Spalten anpassen

                ' Fills the space below the last data row with blank rows.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' Row selectors are switched off here. The header image and silver background set
                ' just below only show if row selectors are turned on again.
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32

                e.Layout.Override.RowSelectorAppearance.BackColor = Drawing.Color.Silver

                ' Caps how many rows can be selected at once.
                e.Layout.Override.MaxSelectedRows = 100

                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

                MEANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
                MEANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                MEANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
                MEANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                MEANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                ' Extended allows cell ranges to be selected with Shift and Ctrl.
                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Extended

                MEANZ.DisplayLayout.Override.DefaultRowHeight = 25

                ' The checkbox style is set only here. The loop below repeats the group and level
                ' for MAR, along with all its other settings.
                .Columns("MAR").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("MAR").Group = .Groups("T1")
                .Columns("MAR").Level = 0

                Dim tmpColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn

                ' Every column is first disabled and put into T1. The Select Case then styles
                ' known keys, compared in lower case so "MAR" and "mar" both match. Only the "mar"
                ' branch sets AllowEdit, so the checkbox is the only cell the user can change.
                For Each tmpColumn In .Columns

                    tmpColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    tmpColumn.Group = .Groups("T1")

                    Select Case tmpColumn.Key.ToLower

                        Case "mar"

                            tmpColumn.Header.Caption = ""
                            tmpColumn.Header.Appearance.Image = My.Resources.opts_16
                            tmpColumn.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            tmpColumn.Header.ToolTipText = "Zum Markieren der Ansätze: Leertaste oder Mausklick."
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            tmpColumn.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            tmpColumn.Width = 20
                            ' This overrides the Disabled activation set for every column above,
                            ' so the mark can be toggled.
                            tmpColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                tmpColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                tmpColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            tmpColumn.Level = 0
                            tmpColumn.TabStop = True

                        ' BNR is styled and visible but gets no explicit position in the ordering
                        ' block below.
                        Case "bnr"

                            tmpColumn.Header.Caption = "Blatt"
                            tmpColumn.Width = 50
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                tmpColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                tmpColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            ' BNR and FNR are the only columns that allow row filtering.
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            tmpColumn.Level = 0

                        Case "adr"

                            tmpColumn.Header.Caption = "Adresse"
                            tmpColumn.Header.ToolTipText = ""
                            tmpColumn.Width = 50
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                tmpColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                tmpColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            tmpColumn.Level = 0

                        Case "kz_"

                            tmpColumn.Header.Caption = "Kz"
                            tmpColumn.Width = 30
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                tmpColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                tmpColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            tmpColumn.Level = 0

                        Case "kom"

                            tmpColumn.Header.Caption = "Kommentar"
                            tmpColumn.Width = 40
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                tmpColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                tmpColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            tmpColumn.Level = 0

                        ' FNR is styled but hidden, and it is left out of the ordering block
                        ' below.
                        Case "fnr"

                            tmpColumn.Hidden = True
                            tmpColumn.Header.Caption = "Fo.Nr."
                            tmpColumn.Width = 20
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                tmpColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                tmpColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            tmpColumn.Level = 0

                        Case "tek"

                            tmpColumn.Header.Caption = "Ansatz"
                            tmpColumn.Width = 200
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                tmpColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                tmpColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            tmpColumn.Level = 0

                        ' With ZEBRA_EIN off, HEG uses black on yellow instead of the TLANZ
                        ' colours, so it stands apart from the other columns.
                        Case "heg"

                            tmpColumn.Header.Caption = "Hilfsrechnung"
                            tmpColumn.Width = 60
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                tmpColumn.CellAppearance.ForeColor = System.Drawing.Color.Black
                                tmpColumn.CellAppearance.BackColor = System.Drawing.Color.Yellow
                            End If
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            tmpColumn.Level = 0

                        Case "erg"

                            tmpColumn.Header.Caption = "Ergebnis"
                            tmpColumn.Width = 60
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                tmpColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                tmpColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            tmpColumn.Level = 0

                        Case "zsu"

                            tmpColumn.Header.Caption = "Zwischensumme"
                            tmpColumn.Width = 60
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                tmpColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                tmpColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            tmpColumn.Level = 0

                        Case "fak"

                            tmpColumn.Header.Caption = "Faktor"
                            tmpColumn.Width = 60
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                tmpColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                tmpColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            tmpColumn.Level = 0

                        ' Any column key not listed above is hidden and kept out of the column
                        ' chooser. The user cannot bring it back through the UI.
                        Case Else
                            tmpColumn.Hidden = True
                            tmpColumn.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                    End Select

                Next tmpColumn

                'Festlegung der Spaltenposition für alle Layouts:
                Dim i As Integer = 0
                ' Positions are given in sequence: MAR 0, ADR 1, KZ_ 2, KOM 3, TEK 4, HEG 5, ERG
                ' 6, ZSU 7, FAK 8. A missing column key here throws, and the Catch below handles
                ' it.
                e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("ADR").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("KZ_").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("KOM").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("TEK").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("HEG").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("ERG").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("ZSU").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("FAK").Header.VisiblePosition = i
                i = i + 1

            End With

        Catch ex As Exception : Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            ' Leaving here skips the active-row colours, the saved layout and the translation for
            ' this layout pass.
            Exit Sub
        End Try

        ' Active-row colours are applied to every band, but only in the ZEBRA_EIN scheme.
        If ZEBRA_EIN Then
            Try
                For Each nextband As Infragistics.Win.UltraWinGrid.UltraGridBand In MEANZ.DisplayLayout.Bands
                    With nextband.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception : Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                Exit Sub
            End Try
        End If 'ZEBRA_EIN

        ' The saved layout is loaded after all the settings above, so it is applied on top of
        ' them, and only when iBSLayoutVerwalten is true.
        If MEANZ.iBSLayoutVerwalten Then Call MEANZ.iBSLayoutLaden() 'UiBSuGrid LayoutLaden


        'provisorisch Übersetzung des grids
        GL.iBSTranslate.iBSTranslateGrid(MEANZ)


    End Sub

    ''' <summary>
    ''' Scans the rows in grid order and acts only on the first one whose MAR cell is True. Any
    ''' later marks stay set.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        Dim nextrow As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each nextrow In MEANZ.Rows
            If nextrow.Cells("MAR").Value = True Then
                'Übergabe der angemerkten Adresse
                AdrUeb = GLModule.iBSStr(nextrow.Cells("ADR").Value).Trim
                ' The mark is cleared before the owner is called, so a successful hand-over leaves
                ' the row unmarked. The Catch sets it again if the call fails.
                nextrow.Cells("MAR").Value = False
                ' Minimizes this form through the F2 handler before the owner takes over. The
                ' window is restored to Normal only on failure.
                F2.PerformClick()
                Try
                    ' The owner must be a KABME310, or the cast throws. Any exception from the
                    ' cast or the call is reported here, the mark is set again and the window
                    ' is restored.
                    CType(MyBase.Owner, KABME310).L_KABEX310_ANZ_ADR() 'Übergang zum Anzeigen (Einlesen und Anzeige der Ansätze) und ggf. Ändern
                Catch ex As Exception : Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                    ' Restores the mark and the window so the user can try again.
                    nextrow.Cells("MAR").Value = True
                    Me.WindowState = FormWindowState.Normal
                End Try
                ' Returning here skips the no-selection message and stops at the first marked row.
                Exit Sub
            End If
        Next
        ' Reached only when no row is marked. ASKText is rebuilt from empty as keyed items. T0
        ' holds the message, B0 the only button label "OK", and BI is set to "I". T1–T5 and B1–B5
        ' are left empty.
        ASKText = ""
        PutItemID(ASKText, "T0", "Sie haben keine Adresse markiert!")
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

        ' DollarStatus is reset to 0 right before ASK is called.
        DollarStatus = 0
        Call ASK()
    End Sub

    ''' <summary>
    ''' Minimizes the form. F5 also triggers this through PerformClick before calling the owner.
    ''' </summary>
    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub
End Class
