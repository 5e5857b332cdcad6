' Configures how grid DTANZ on form KABDT111 looks and behaves each time its layout is
' initialized. The handler works on the first band only. It puts every column into one group, then
' sets the caption, width, colours and editability of seventeen known column keys and hides every
' other column. After that it fixes the left-to-right order of those seventeen columns. Flag
' ZEBRA_EIN chooses between colours set for the whole grid plus active-row colours, or fixed
' colours per column, and GAEB_84 chooses between two sets of widths. After the columns are set
' up, a saved layout may be loaded, the grid is passed to iBSTranslateGrid and then shown; any
' early exit skips these closing steps.
Partial Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Unbound_initializelayout"
    ''' <summary>
    ''' Runs whenever DTANZ raises InitializeLayout, so every setting below is reapplied each time
    ''' the grid builds its layout. The order of the three closing steps matters: the layout loader,
    ''' the translator and Show all see the grid only after the code here has set it up.
    ''' </summary>
    Private Sub DTANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DTANZ.InitializeLayout
        ' ZEBRA_EIN decides which colouring scheme applies. When it is true, the four colours go
        ' to the whole grid here, and every column case below skips its own ForeColor/BackColor.
        ' When it is false, this call is skipped and each column gets fixed colours instead.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(DTANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        End If
        Try

            ' Only band 0 is set up here. LevelCount 1 and a single group "T1" make every column
            ' sit in one header row. The groups are cleared before "T1" is added, so each time
            ' this event fires the Add starts from an empty collection.
            With CType(e.Layout.Bands(0), Infragistics.Win.UltraWinGrid.UltraGridBand)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                ' Clicking a header selects rather than sorts. The Group-By box is hidden, so rows
                ' cannot be grouped by dragging a header.
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                ' Empty rows fill the unused space below the data. Row selectors are switched off,
                ' so the selector number style, header image and colour set after this line have
                ' no visible effect unless selectors are turned on elsewhere.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
                e.Layout.Override.MaxSelectedRows = 0
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always
                ' The MA column gets an edit-button style and is placed in group "T1" before the
                ' loop runs. If MA does not exist, the Catch leaves the handler silently: no error
                ' object is created, and the loop, the column order, the layout load, the
                ' translation and Show are all skipped.
                Try
                    .Columns("MA").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
                    .Columns("MA").Group = .Groups("T1")
                    .Columns("MA").Level = 0
                Catch ex As Exception
                    Exit Sub
                End Try
                ' The LT column gets a memo edit-button style, and a missing LT column ends the
                ' handler silently just like a missing MA. The loop below sets a group and level
                ' again but never changes either style.
                Try
                    .Columns("LT").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButtonMemo
                    .Columns("LT").Group = .Groups("T1")
                    .Columns("LT").Level = 0
                Catch ex As Exception
                    Exit Sub
                End Try

                Dim Column As Infragistics.Win.UltraWinGrid.UltraGridColumn
                ' Every column starts as non-editable and in group "T1". The Select Case then
                ' switches editing back on only for MA, S5 to S1, PO and IX. Keys are compared in
                ' lower case, so a column keyed "Ma" or "MA" matches the same case.
                For Each Column In .Columns
                    With Column
                        .CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        ' Band 0 is cast again here because inside this With block the dot refers
                        ' to the column. The group is looked up by its key "T1", which was added
                        ' at the top of the handler.
                        .Group = CType(e.Layout.Bands(0), Infragistics.Win.UltraWinGrid.UltraGridBand).Groups("T1")
                        Select Case .Key.ToLower
                            Case "ma"
                                ' MA shows an image instead of header text. It is the only column
                                ' that uses the TLANZ colour pair when ZEBRA_EIN is false; every
                                ' other listed column uses the OZANZ pair.
                                .Header.Caption = ""
                                .Header.Appearance.Image = My.Resources.Resources.opts_16
                                .Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.ToolTipText = ""
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                .Width = 20
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = TLANZ_FARBE_V
                                    .CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                .TabStop = True
                            Case "sa"
                                ' The caption joins the current value of HITS onto "SA [", so a
                                ' HITS of 12 shows "SA [12]". The caption is only refreshed when
                                ' this event runs again. Each case also sets HeaderVisible to
                                ' False on the same band, which hides the band header, not the
                                ' column headers.
                                .Header.Caption = "SA [" & HITS & "]"
                                .Header.Band.HeaderVisible = False
                                .Width = 20
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.ToolTipText = "Satzart"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                            ' S5 down to S1 share identical settings apart from caption and
                            ' tooltip. Each is 20 wide, left-aligned and editable, and none of
                            ' them allows row filtering.
                            Case "s5"
                                .Header.Caption = "S5"
                                .Header.Band.HeaderVisible = False
                                .Width = 20
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.ToolTipText = "Stufe 5"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                            Case "s4"
                                .Header.Caption = "S4"
                                .Header.Band.HeaderVisible = False
                                .Width = 20
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.ToolTipText = "Stufe 4"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                            Case "s3"
                                .Header.Caption = "S3"
                                .Header.Band.HeaderVisible = False
                                .Width = 20
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.ToolTipText = "Stufe 3"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                            Case "s2"
                                .Header.Caption = "S2"
                                .Header.Band.HeaderVisible = False
                                .Width = 20
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.ToolTipText = "Stufe 2"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                            Case "s1"
                                .Header.Caption = "S1"
                                .Header.Band.HeaderVisible = False
                                .Width = 20
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.ToolTipText = "Stufe 1"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0

                            ' PO is twice as wide as the stage columns, 40 against 20. Like IX it
                            ' stays editable, unlike the text and amount columns that follow.
                            Case "po"
                                .Header.Caption = "Pos"
                                .Header.Band.HeaderVisible = False
                                .Width = 40
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.ToolTipText = "Position"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                            Case "ix"
                                .Header.Caption = "Ix"
                                .Header.Band.HeaderVisible = False
                                .Width = 20
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.ToolTipText = "Index"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                            ' From here on, GAEB_84 selects the width. Because AutoFitStyle is
                            ' ResizeAllColumns, these widths are scaled to fill the grid. Without
                            ' GAEB_84 the seventeen widths add up to 750. With it they add up to
                            ' 470, and EP alone takes 200 of that 470, against 50 of 750
                            ' otherwise.
                            Case "lv"
                                .Header.Caption = "Menge"
                                If GAEB_84 = True Then
                                    .Width = 10
                                Else
                                    .Width = 40
                                End If

                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.ToolTipText = "Menge"
                                .Header.Appearance.BackColor = HeaderFarbe
                                ' Quantity is right-aligned like EP, the only two columns aligned
                                ' that way. The column is not editable, because its case never
                                ' resets the NoEdit set at the top of the loop.
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0

                            Case "me"
                                .Header.Caption = "ME"
                                If GAEB_84 = True Then
                                    .Width = 10
                                Else
                                    .Width = 30
                                End If
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .Header.ToolTipText = "Mengeneinheit"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                            Case "pa"
                                .Header.Caption = "PA"
                                If GAEB_84 = True Then
                                    .Width = 10
                                Else
                                    .Width = 30
                                End If
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .Header.ToolTipText = "Positionsart"
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                            Case "kt"
                                .Header.Caption = "Kurztext"
                                If GAEB_84 = True Then
                                    .Width = 10
                                Else
                                    .Width = 100
                                End If
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .Header.ToolTipText = ""
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                            Case "lt"
                                .Header.Caption = "Langtext"
                                If GAEB_84 = True Then
                                    .Width = 10
                                Else
                                    .Width = 100
                                End If
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .Header.ToolTipText = ""
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                ' Only LT gets a MaxLength, of 1,000,000 characters; the other
                                ' columns keep whatever limit they already had. This fits with the
                                ' memo edit button given to LT before the loop.
                                .MaxLength = 1000000
                            Case "rt"
                                .Header.Caption = "RTF"
                                If GAEB_84 = True Then
                                    .Width = 10
                                Else
                                    .Width = 100
                                End If
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .Header.ToolTipText = ""
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0

                            ' EP is the one column that gets wider, not narrower, under GAEB_84:
                            ' 200 instead of 50. Every text column shrinks to 10 at the same time.
                            Case "ep"
                                .Header.Caption = "EP €"

                                If GAEB_84 = True Then
                                    .Width = 200
                                Else
                                    .Width = 50
                                End If

                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.ToolTipText = ""
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                            Case "ht"
                                .Header.Caption = "Hinweistext"
                                If GAEB_84 = True Then
                                    .Width = 10
                                Else
                                    .Width = 100
                                End If
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .Header.ToolTipText = ""
                                .Header.Appearance.BackColor = HeaderFarbe
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                If ZEBRA_EIN = False Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0

                            ' Any column whose key is not listed above is hidden and also removed
                            ' from the column chooser, so a user cannot bring it back from there.
                            Case Else
                                .Hidden = True
                                .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                        End Select

                    End With
                Next

                ' Visible positions 0 to 16 are given in a fixed sequence, which sets the display
                ' order whatever order the data source supplies. A missing key among these
                ' seventeen throws, and the outer Catch then ends the handler. The last increment
                ' leaves VPosition at 17 and that value is not used.
                Dim VPosition As Int32 = 0
                e.Layout.Bands(0).Columns("MA").Header.VisiblePosition = VPosition
                VPosition += 1

                e.Layout.Bands(0).Columns("SA").Header.VisiblePosition = VPosition
                VPosition += 1
                e.Layout.Bands(0).Columns("S5").Header.VisiblePosition = VPosition
                VPosition += 1
                e.Layout.Bands(0).Columns("S4").Header.VisiblePosition = VPosition
                VPosition += 1
                e.Layout.Bands(0).Columns("S3").Header.VisiblePosition = VPosition
                VPosition += 1
                e.Layout.Bands(0).Columns("S2").Header.VisiblePosition = VPosition
                VPosition += 1
                e.Layout.Bands(0).Columns("S1").Header.VisiblePosition = VPosition
                VPosition += 1
                e.Layout.Bands(0).Columns("PO").Header.VisiblePosition = VPosition
                VPosition += 1
                e.Layout.Bands(0).Columns("IX").Header.VisiblePosition = VPosition
                VPosition += 1
                e.Layout.Bands(0).Columns("LV").Header.VisiblePosition = VPosition
                VPosition += 1
                e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = VPosition
                VPosition += 1
                e.Layout.Bands(0).Columns("PA").Header.VisiblePosition = VPosition
                VPosition += 1
                e.Layout.Bands(0).Columns("KT").Header.VisiblePosition = VPosition
                VPosition += 1
                e.Layout.Bands(0).Columns("LT").Header.VisiblePosition = VPosition
                VPosition += 1
                e.Layout.Bands(0).Columns("RT").Header.VisiblePosition = VPosition
                VPosition += 1
                e.Layout.Bands(0).Columns("EP").Header.VisiblePosition = VPosition
                VPosition += 1
                e.Layout.Bands(0).Columns("HT").Header.VisiblePosition = VPosition
                VPosition += 1

            End With
        Catch ex As Exception
            ' Any other failure while setting up band 0 creates a GL.Fehlermeldung from the
            ' current stack trace and the exception, then leaves the handler. The active-row
            ' colours, layout loading, translation and Show are then skipped.
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' Active-row colours are only set in zebra mode. Unlike the column setup, which touches
        ' band 0 only, this loop walks every band in DisplayLayout.
        If ZEBRA_EIN Then
            Try
                Dim BandEnumerator = DTANZ.DisplayLayout.Bands.GetEnumerator
                While BandEnumerator.MoveNext
                    With BandEnumerator.Current.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                End While

            Catch ex As Exception
                ' A failure while colouring the bands is handled the same way as the one above.
                ' The grid is then left without the layout load, the translation and Show.
                Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' iBSLayoutLaden runs only when iBSLayoutVerwalten is true. Because it runs after all the
        ' settings above, anything it changes is not overwritten by them.
        If DTANZ.iBSLayoutVerwalten Then
            DTANZ.iBSLayoutLaden()
        End If

        ' iBSTranslateGrid receives the grid only after every caption and tooltip has been set, so
        ' it works on their final values.
        GL.iBSTranslate.iBSTranslateGrid(DTANZ)

        ' Show is reached only when none of the Catch blocks above has exited early.
        DTANZ.Show()
    End Sub
#End Region


End Class
