' Configures the project grid PRAUS whenever its layout is initialized, and shows a status text
' while that runs. Two settings shape the result: the ZEBRA_EIN flag picks the row styling, and
' the Checked state of the tsm_EX_PRO_* menu items decides which columns are shown. Those menu
' states are read only while the layout is being built. A first pass over the columns sets each
' one's caption, width, alignment and group, or hides it. A second pass gives the visible columns
' consecutive positions in a fixed order, starting with NUMMER. Any exception raised during this
' work is passed to GL.Fehlermeldung, and the status text is cleared either way.
Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The grid raises this event when it builds its layout, for example when a data source is
    ''' bound. Column visibility and header captions therefore reflect the menu and text-box state
    ''' at that moment only.
    ''' </summary>
    Private Sub PRAUS_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PRAUS.InitializeLayout
        iBS_SetStatusText("Aufbereiten Projektanzeige...")
        ' Refreshing right after setting the status text makes the message paint before the column
        ' setup below keeps the UI thread busy.
        Me.Refresh()

        If ZEBRA_EIN Then
            ' With zebra styling on, the four POANZ_FARBE_* colours are passed to
            ' BAR_Subs.iBSuGrid_InitFarben. The border and alignment settings in the other branch
            ' are then not applied.
            BAR_Subs.iBSuGrid_InitFarben(PRAUS, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Without zebra styling, solid cell and row borders separate the rows visually, and
            ' cell text is centred vertically.
            PRAUS.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            PRAUS.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            PRAUS.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        ' Every step from here to the end of the layout work is guarded, so a failure in one
        ' column setting skips the remaining settings but still reaches the status reset below.
        Try

            With e.Layout.Bands(0)
                .LevelCount = 1
                ' Clearing the groups first means the band holds exactly one group, T1, whatever
                ' an earlier layout left behind. With a single level and hidden group headers, the
                ' grid looks like a plain one-row header.
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

            End With

            e.Layout.GroupByBox.Hidden = True
            ' ResizeAllColumns scales all visible columns to fill the grid width. The widths set
            ' below therefore act as relative proportions rather than exact pixel sizes.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            ' Empty rows fill the space below the last data row, so a short project list still
            ' shows a full grid area.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            ' Row selectors are switched off here. The number style, header image and colour that
            ' follow describe how they look only when they are displayed.
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver

            ' A click selects the whole row instead of a cell, and at most one row can be selected
            ' at a time.
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.MaxSelectedRows = 1

            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
            ' The selected row gets an overlay in the system highlight colour with a dark blue
            ' border of ActiveCellBorderThickness. The row under the mouse is hot-tracked in dark
            ' blue on light blue.
            PRAUS.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
            PRAUS.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            PRAUS.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            PRAUS.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            PRAUS.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' Row filtering stays available to the user even though cells cannot be edited.
            PRAUS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

            ' First pass: every column of band 0 is made read-only and put into group T1, then
            ' shaped according to its key.
            For Each c In e.Layout.Bands(0).Columns
                ' With activation disabled no cell can enter edit mode. Together with RowSelect, a
                ' click only ever selects a row.
                c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                c.Group = e.Layout.Bands(0).Groups("T1")

                ' The key is lowercased before matching, so a column named NUMMER, Nummer or
                ' nummer all reach the same case.
                Select Case c.Key.ToLower
                    Case "nummer"
                        ' The header carries the row count of dtPR as it stands when the layout is
                        ' built. For example, 42 rows give the caption "Nummer [42]".
                        c.Header.Caption = "Nummer" & " [" & dtPR.Rows.Count & "]"
                        ' NUMMER has no menu item and no hidden branch, so it is visible in every
                        ' layout.
                        c.Width = 80
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        c.Level = 0

                    Case "status"
                        ' Each optional column follows the same rule: when its menu item is
                        ' checked, it gets caption, width, alignment and level 0; otherwise it is
                        ' hidden. The second pass below tests the same menu items, so the two
                        ' passes stay in step.
                        If tsm_EX_PRO_STATUS.Checked Then
                            c.Header.Caption = "Status"
                            c.Width = 100
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If

                    Case "kubez1"
                        If tsm_EX_PRO_KUBEZ1.Checked Then
                            c.Header.Caption = "Bezeichnung 1"
                            c.Width = 300
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If


                    ' The three description columns share a width of 300, the widest in the grid
                    ' alongside the extra-text and description columns.
                    Case "kubez2"
                        If tsm_EX_PRO_KUBEZ2.Checked Then
                            c.Header.Caption = "Bezeichnung 2"
                            c.Width = 300
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If

                    Case "kubez3"
                        If tsm_EX_PRO_KUBEZ3.Checked Then
                            c.Header.Caption = "Bezeichnung 3"
                            c.Width = 300
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If

                    Case "bauher"
                        If tsm_EX_PRO_BAUHER.Checked Then
                            c.Header.Caption = "Bauherr"
                            c.Width = 200
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If

                    ' Date-like columns such as Bauende, Submission, Anlagedatum and
                    ' Auftragsdatum, and the time column, are centred in both header and cells.
                    Case "bauend"
                        If tsm_EX_PRO_BAUEND.Checked Then
                            c.Header.Caption = "Bauende"
                            c.Width = 80
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If

                    Case "submis"
                        If tsm_EX_PRO_SUBMIS.Checked Then
                            c.Header.Caption = "Submission"
                            c.Width = 80
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If

                    Case "uhrzei"
                        If tsm_EX_PRO_UHRZEI.Checked Then
                            c.Header.Caption = "Uhrzeit"
                            c.Width = 50
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If

                    Case "kalkul"
                        If tsm_EX_PRO_KALKUL.Checked Then
                            ' The calculated amount has a centred header but right-aligned values,
                            ' so figures line up on their last digit.
                            c.Header.Caption = "Kalkuliert €"
                            c.Width = 120
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If

                    Case "anlage"
                        If tsm_EX_PRO_ANLAGE.Checked Then
                            c.Header.Caption = "Anlagedatum"
                            c.Width = 80
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If

                    Case "auftrag"
                        If tsm_EX_PRO_AUFTRAG.Checked Then
                            c.Header.Caption = "Auftragsdatum"
                            c.Width = 80
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If

                    ' Person columns (Kalkulator, Bauleiter) are left-aligned like the text
                    ' columns.
                    Case "kalkulator"
                        If tsm_EX_PRO_KALKULATOR.Checked Then
                            c.Header.Caption = "Kalkulator"
                            c.Width = 80
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If

                    Case "bauleiter"
                        If tsm_EX_PRO_BAULEITER.Checked Then
                            c.Header.Caption = "Bauleiter"
                            c.Width = 80
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If

                    Case "adtext1"
                        If tsm_EX_PRO_ADTEXT1.Checked Then
                            ' The header text comes from the text box tst_Zusatztext_1 at layout
                            ' time, so the user-defined label appears as the caption. If that box
                            ' is empty, the header is empty too.
                            c.Header.Caption = tst_Zusatztext_1.Text
                            c.Width = 300
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If


                    Case "adtext2"
                        If tsm_EX_PRO_ADTEXT2.Checked Then
                            ' Same rule as ADTEXT1, using the caption from tst_Zusatztext_2.
                            c.Header.Caption = tst_Zusatztext_2.Text
                            c.Width = 300
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If


                    Case "adtext3"
                        If tsm_EX_PRO_ADTEXT3.Checked Then
                            ' Same rule, using the caption from tst_Zusatztext_3.
                            c.Header.Caption = tst_Zusatztext_3.Text
                            c.Width = 300
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If


                    Case "adtext4"
                        If tsm_EX_PRO_ADTEXT4.Checked Then
                            ' Same rule, using the caption from tst_Zusatztext_4.
                            c.Header.Caption = tst_Zusatztext_4.Text
                            c.Width = 300
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If


                    Case "adtext5"
                        If tsm_EX_PRO_ADTEXT5.Checked Then
                            ' Same rule, using the caption from tst_Zusatztext_5.
                            c.Header.Caption = tst_Zusatztext_5.Text
                            c.Width = 300
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If

                    Case "text"
                        If tsm_EX_PRO_TEXT.Checked Then
                            ' The free-text column is labelled as the project description and
                            ' shown at width 300 when its menu item is checked.
                            c.Header.Caption = "Projektbeschreibung"
                            c.Width = 300
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Level = 0
                        Else
                            c.Hidden = True
                        End If

                    Case Else
                        ' Any column not matched above is hidden and kept out of the column
                        ' chooser, so the user cannot bring it back through that dialog.
                        c.Hidden = True
                        c.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End Select
            Next

            ' Second pass: index is the next free visible position and only advances when a column
            ' is actually placed.
            Dim index As Int32 = 0

            ' NUMMER always takes position 0, matching the first pass where it is never hidden.
            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = index
            index += 1

            ' Unchecked columns are skipped without consuming a slot, so the visible columns get
            ' consecutive positions. For example, if STATUS and KUBEZ1 are unchecked and KUBEZ2
            ' and KUBEZ3 are checked, NUMMER is 0, KUBEZ2 is 1 and KUBEZ3 is 2.
            If tsm_EX_PRO_STATUS.Checked Then
                e.Layout.Bands(0).Columns("STATUS").Header.VisiblePosition = index
                index += 1
            End If

            If tsm_EX_PRO_KUBEZ1.Checked Then
                e.Layout.Bands(0).Columns("KUBEZ1").Header.VisiblePosition = index
                index += 1
            End If

            If tsm_EX_PRO_KUBEZ2.Checked Then
                e.Layout.Bands(0).Columns("KUBEZ2").Header.VisiblePosition = index
                index += 1
            End If

            If tsm_EX_PRO_KUBEZ3.Checked Then
                e.Layout.Bands(0).Columns("KUBEZ3").Header.VisiblePosition = index
                index += 1
            End If

            ' The order of these blocks, not the order of the data columns, decides the
            ' left-to-right order on screen.
            If tsm_EX_PRO_BAUHER.Checked Then
                e.Layout.Bands(0).Columns("BAUHER").Header.VisiblePosition = index
                index += 1
            End If

            If tsm_EX_PRO_BAUEND.Checked Then
                e.Layout.Bands(0).Columns("BAUEND").Header.VisiblePosition = index
                index += 1
            End If

            If tsm_EX_PRO_SUBMIS.Checked Then
                e.Layout.Bands(0).Columns("SUBMIS").Header.VisiblePosition = index
                index += 1
            End If

            If tsm_EX_PRO_UHRZEI.Checked Then
                e.Layout.Bands(0).Columns("UHRZEI").Header.VisiblePosition = index
                index += 1
            End If

            If tsm_EX_PRO_KALKUL.Checked Then
                e.Layout.Bands(0).Columns("KALKUL").Header.VisiblePosition = index
                index += 1
            End If

            If tsm_EX_PRO_ANLAGE.Checked Then
                e.Layout.Bands(0).Columns("ANLAGE").Header.VisiblePosition = index
                index += 1
            End If

            If tsm_EX_PRO_AUFTRAG.Checked Then
                e.Layout.Bands(0).Columns("AUFTRAG").Header.VisiblePosition = index
                index += 1
            End If

            If tsm_EX_PRO_KALKULATOR.Checked Then
                e.Layout.Bands(0).Columns("KALKULATOR").Header.VisiblePosition = index
                index += 1
            End If

            If tsm_EX_PRO_BAULEITER.Checked Then
                e.Layout.Bands(0).Columns("BAULEITER").Header.VisiblePosition = index
                index += 1
            End If

            ' The five extra-text columns follow Bauleiter in numeric order.
            If tsm_EX_PRO_ADTEXT1.Checked Then
                e.Layout.Bands(0).Columns("ADTEXT1").Header.VisiblePosition = index
                index += 1
            End If


            If tsm_EX_PRO_ADTEXT2.Checked Then
                e.Layout.Bands(0).Columns("ADTEXT2").Header.VisiblePosition = index
                index += 1
            End If


            If tsm_EX_PRO_ADTEXT3.Checked Then
                e.Layout.Bands(0).Columns("ADTEXT3").Header.VisiblePosition = index
                index += 1
            End If


            If tsm_EX_PRO_ADTEXT4.Checked Then
                e.Layout.Bands(0).Columns("ADTEXT4").Header.VisiblePosition = index
                index += 1
            End If


            If tsm_EX_PRO_ADTEXT5.Checked Then
                e.Layout.Bands(0).Columns("ADTEXT5").Header.VisiblePosition = index
                index += 1
            End If

            ' The project description, when shown, is always placed last.
            If tsm_EX_PRO_TEXT.Checked Then
                e.Layout.Bands(0).Columns("TEXT").Header.VisiblePosition = index
                index += 1
            End If


        Catch ex As Exception
            ' Creating the GL.Fehlermeldung object is the whole error handling here. It receives
            ' the current stack trace and the exception, and the method then carries on to reset
            ' the status.
            Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        End Try

        ' The status text is cleared and the form repainted on both the normal and the error path.
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

End Class
