' Configures the position grid OZANZ when its layout is built, and handles focus and keys for the
' four input fields SUMME_SOL, FAKTOR_LIN, FAKTOR_MAX and FAKTOR_MIN. The grid handler first
' applies either zebra colouring or plain solid borders, depending on ZEBRA_EIN. It then puts
' every column of band 0 into one group, sets the caption, width, alignment, colours and
' editability for each known column key, hides all others and fixes their display order. The four
' fields share the same pattern: Enter highlights the field and shows a hint, Leave restores
' display colours and clears the hint. KeyDown moves focus along the chain SUMME_SOL, FAKTOR_LIN,
' FAKTOR_MAX, FAKTOR_MIN, F5, and F16 clicks F7 from any of them.
Imports PF, BF, BAR.BAR_Global, BAR.BAR_ERROR_GLOBAL, BAR.BAR_Subs
Imports iBS.enum_Felder

Partial Class KABPF220

    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " OZANZ "
    ''' <summary>
    ''' Runs when OZANZ builds its layout for bound data. ZEBRA_EIN, the colour globals, HITS,
    ''' ozanz_zh and the tsm_ menu items must already hold their values by then, because they are
    ''' read here and not read again.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        ' Refresh paints the status text at once; otherwise it would not show until the handler
        ' returns and the UI thread is free again.
        Me.Refresh()
        ' The same flag decides three things: colouring through iBSuGrid_InitFarben or solid
        ' borders here, whether each column gets its own colours, and whether the active-row
        ' colours are set after the Try block.
        If ZEBRA_EIN Then
            Call iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        Dim B As Infragistics.Win.UltraWinGrid.UltraGridBand
        Try
            ' Only band 0 is configured, so any child bands keep their default layout.
            B = e.Layout.Bands(0)
            ' With LevelCount 1 and every shown column at Level 0, each record takes exactly one
            ' line.
            B.LevelCount = 1

            'Die vorhandenen Gruppen löschen
            B.Groups.Clear()
            B.GroupHeadersVisible = False
            B.Groups.Add("T1")

            ' ExternalSortMulti makes a header click show sort indicators without the grid
            ' reordering the rows itself; any actual sorting must come from elsewhere.
            B.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.ExternalSortMulti
            OZANZ.DisplayLayout.GroupByBox.Hidden = True
            ' ResizeAllColumns scales every column to the grid's width. The widths set below
            ' therefore act as proportions, e.g. 160 for kurz against 40 for nep_, not as fixed
            ' pixels.
            OZANZ.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            ' Empty rows fill the space below the last record, so the grid looks full even with
            ' few positions.
            OZANZ.DisplayLayout.EmptyRowSettings.ShowEmptyRows = True

            OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            OZANZ.DisplayLayout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            OZANZ.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            OZANZ.DisplayLayout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            OZANZ.DisplayLayout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            OZANZ.DisplayLayout.Override.RowSelectorAppearance.BackColor = Color.Silver
            OZANZ.DisplayLayout.Override.MaxSelectedRows = 9999
            OZANZ.DisplayLayout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

            'Farben für aktive Zelle
            OZANZ.DisplayLayout.Override.ActiveRowAppearance.Reset()
            OZANZ.DisplayLayout.Override.ActiveCellAppearance.Reset()
            OZANZ.DisplayLayout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            OZANZ.DisplayLayout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            OZANZ.DisplayLayout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            OZANZ.DisplayLayout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

            OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' ozanz_zh gives the default height of every row.
            OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

            ' The first checked item from tsm_09 to tsm_12 wins, and with none checked the size is
            ' 8 points. With tsm_10 and tsm_12 both checked, the font is 10 points.
            If tsm_09.Checked Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            ' Each column is first disabled and put into group T1, and the cases below then loosen
            ' this to ActivateOnly or AllowEdit. Keys are compared in lower case, so the casing of
            ' the data field names does not matter here.
            For Each C As Infragistics.Win.UltraWinGrid.UltraGridColumn In B.Columns
                C.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                C.Group = B.Groups("T1")
                Select Case C.Key.ToLower
                    Case "droz"
                        ' The current value of HITS goes into the caption in brackets: with HITS
                        ' at 25 it reads "Position [25]". droz keeps Disabled activation, so its
                        ' cells cannot even be activated.
                        C.Header.Caption = "Position [" & HITS & "]"
                        C.Width = 80
                        C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        C.Header.Appearance.BackColor = HeaderFarbe

                        C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ' Per-column colours are set only without zebra mode; otherwise the
                        ' colours from iBSuGrid_InitFarben stay in effect.
                        If Not BAR_Global.ZEBRA_EIN Then
                            C.CellAppearance.ForeColor = OZANZ_FARBE_V
                            C.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        C.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        C.Level = 0
                        C.TabStop = False
                    Case "lvme"
                        C.Header.Caption = "LV Menge"
                        C.Header.ToolTipText = "Menge laut Leistungsverzeichnis dieser Position"
                        C.Header.Appearance.BackColor = HeaderFarbe
                        C.Width = 70
                        C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center

                        C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            C.CellAppearance.ForeColor = OZANZ_FARBE_V
                            C.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        C.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        C.Level = 0
                        ' ActivateOnly lets the user place the cursor on the cell and select its
                        ' text but not change it. TabStop False keeps the Tab key from stepping
                        ' through the cells.
                        C.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        C.TabStop = False
                    Case "me__"
                        C.Header.Caption = "ME"
                        C.Header.ToolTipText = "Mengeneinheit"
                        C.Width = 50
                        C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        C.Header.Appearance.BackColor = HeaderFarbe

                        C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not BAR_Global.ZEBRA_EIN Then
                            C.CellAppearance.ForeColor = OZANZ_FARBE_V
                            C.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        C.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        C.Level = 0
                        C.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        C.TabStop = False
                    Case "kurz"
                        C.Header.Caption = "Kurztext"
                        C.Width = 160
                        C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        C.Header.Appearance.BackColor = HeaderFarbe

                        C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not BAR_Global.ZEBRA_EIN Then
                            C.CellAppearance.ForeColor = OZANZ_FARBE_V
                            C.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        C.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        C.Level = 0
                        C.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        C.TabStop = False
                    ' Like the columns before it, nep_ is read-only and has neither a format nor a
                    ' mask.
                    Case "nep_"
                        C.Header.Caption = "Art"
                        C.Width = 40
                        C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        C.Header.Appearance.BackColor = HeaderFarbe

                        C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not BAR_Global.ZEBRA_EIN Then
                            C.CellAppearance.ForeColor = OZANZ_FARBE_V
                            C.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        C.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        C.Level = 0
                        C.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        C.TabStop = False
                    Case "epk_"
                        C.Header.Caption = "EP €"
                        C.Header.ToolTipText = "Kalkulierter EP dieser Position"
                        C.Width = 70
                        C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        C.Header.Appearance.BackColor = HeaderFarbe

                        C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            C.CellAppearance.ForeColor = OZANZ_FARBE_V
                            C.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        C.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        C.Level = 0
                        C.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        C.TabStop = False
                    Case "fak_"
                        C.Header.Caption = "Faktor"
                        C.Header.ToolTipText = ""
                        C.Width = 70
                        C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        C.Header.Appearance.BackColor = HeaderFarbe

                        C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            C.CellAppearance.ForeColor = OZANZ_FARBE_V
                            C.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        C.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        C.Level = 0
                        ' fak_ is one of only two editable columns. N6 shows six decimals, so 1.05
                        ' shows as 1.050000, and the mask accepts an optional minus sign, up to
                        ' three integer digits and six decimals.
                        C.Format = "N6"
                        C.MaskInput = "-nnn.nnnnnn"
                        C.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        C.TabStop = False
                    ' epz_ is the second editable column. It shows two decimals with group
                    ' separators, and the mask accepts up to nine integer digits, e.g.
                    ' 123,456,789.99.
                    Case "epz_"
                        C.Header.Caption = "EP Neu €"
                        C.Header.ToolTipText = "Neuer EP für diese Position"
                        C.Width = 70
                        C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        C.Header.Appearance.BackColor = HeaderFarbe

                        C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            C.CellAppearance.ForeColor = OZANZ_FARBE_V
                            C.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        C.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        C.Level = 0
                        C.Format = "N2"
                        C.MaskInput = "-nnn,nnn,nnn.nn"
                        C.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        C.TabStop = False
                    ' gp__ uses the same format and mask as epz_ but stays read-only through
                    ' ActivateOnly.
                    Case "gp__"
                        C.Header.Caption = "GP €"
                        C.Header.ToolTipText = ""
                        C.Width = 70
                        C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        C.Header.Appearance.BackColor = HeaderFarbe

                        C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            C.CellAppearance.ForeColor = OZANZ_FARBE_V
                            C.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        C.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        C.Level = 0
                        C.Format = "N2"
                        C.MaskInput = "-nnn,nnn,nnn.nn"
                        C.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        C.TabStop = False
                    ' Any column key not listed above is hidden. A new field from the data source
                    ' stays invisible until it gets its own case.
                    Case Else
                        C.Hidden = True
                End Select
            Next

            ' These positions set the left-to-right order from 0 for DROZ to 8 for GP__, whatever
            ' order the data source delivers. If one of these keys is missing, the lookup throws,
            ' the Catch ends the handler, and the active-row colours, translation and Show are
            ' skipped.
            Dim Pos As Integer = 0
            With e.Layout.Bands(0).Columns("DROZ")
                .Header.VisiblePosition = Pos
            End With
            Pos += 1
            With e.Layout.Bands(0).Columns("LVME")
                .Header.VisiblePosition = Pos
            End With
            Pos += 1
            With e.Layout.Bands(0).Columns("ME__")
                .Header.VisiblePosition = Pos
            End With
            Pos += 1
            With e.Layout.Bands(0).Columns("KURZ")
                .Header.VisiblePosition = Pos
            End With
            Pos += 1
            With e.Layout.Bands(0).Columns("NEP_")
                .Header.VisiblePosition = Pos
            End With
            Pos += 1
            With e.Layout.Bands(0).Columns("EPK_")
                .Header.VisiblePosition = Pos
            End With
            Pos += 1
            With e.Layout.Bands(0).Columns("FAK_")
                .Header.VisiblePosition = Pos
            End With

            Pos += 1
            With e.Layout.Bands(0).Columns("EPZ_")
                .Header.VisiblePosition = Pos
            End With
            Pos += 1
            With e.Layout.Bands(0).Columns("GP__")
                .Header.VisiblePosition = Pos
            End With
            Pos += 1
        Catch ex As Exception
            ' Any exception in the layout block is passed to GL.Fehlermeldung, and the handler
            ' returns at once. Everything after End Try then does not run for this layout.
            Dim Fehl As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' In zebra mode the active row gets the AKT_ZEILE colours in every band, not only in band
        ' 0. B is reused as the loop variable.
        If ZEBRA_EIN Then
            Try
                For Each B In OZANZ.DisplayLayout.Bands
                    With B.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim Fehl As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' Translation runs after all captions and tooltips have been set above, so it works on
        ' their final text.
        GL.iBSTranslate.iBSTranslateGrid(OZANZ)

        OZANZ.Show()
    End Sub

#End Region

#Region "SUMME_SOL"
    ''' <summary>
    ''' Entering the field swaps in the active colours FARBE_AKT_V and FARBE_AKT_H and shows a hint;
    ''' SUMME_SOL_Leave undoes both.
    ''' </summary>
    Private Sub SUMME_SOL_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles SUMME_SOL.Enter
        SUMME_SOL.Appearance.ForeColor = FARBE_AKT_V
        SUMME_SOL.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Geben Sie hier die gewünschte Angebotsendsumme ein")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up, Down and Enter move focus along the input chain. Right, Left, PageDown, Home and End
    ''' have empty cases and do nothing here, and because Handled is never set, the editor still
    ''' processes them as usual.
    ''' </summary>
    Private Sub SUMME_SOL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SUMME_SOL.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                ' SUMME_SOL is first in the chain, so Up focuses it again and the cursor stays in
                ' place.
                SUMME_SOL.Focus()
            Case System.Windows.Forms.Keys.Down
                FAKTOR_LIN.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                FAKTOR_LIN.Focus()
            ' F16 clicks F7 from any of the four input fields, without moving focus first.
            Case System.Windows.Forms.Keys.F16
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colours and clears the status text. This pair must stay symmetric with
    ''' SUMME_SOL_Enter, or the field would keep its highlight.
    ''' </summary>
    Private Sub SUMME_SOL_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles SUMME_SOL.Leave
        SUMME_SOL.Appearance.ForeColor = FARBE_ANZ_V
        SUMME_SOL.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "FAKTOR_LIN"
    ''' <summary>
    ''' Same highlight-and-hint pattern as SUMME_SOL; the hint is cleared again in FAKTOR_LIN_Leave.
    ''' </summary>
    Private Sub FAKTOR_LIN_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles FAKTOR_LIN.Enter
        FAKTOR_LIN.Appearance.ForeColor = FARBE_AKT_V
        FAKTOR_LIN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Geben Sie hier den gewünschte Faktor ein. Keine Eingabe, dann wird die eingegebene Angebotssumme berücksichtigt.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Second field in the chain: Up goes back to SUMME_SOL, and Down or Enter go forward to
    ''' FAKTOR_MAX.
    ''' </summary>
    Private Sub FAKTOR_LIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FAKTOR_LIN.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                SUMME_SOL.Focus()
            Case System.Windows.Forms.Keys.Down
                FAKTOR_MAX.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                FAKTOR_MAX.Focus()
            Case System.Windows.Forms.Keys.F16
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colours and clears the hint set on Enter.
    ''' </summary>
    Private Sub FAKTOR_LIN_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles FAKTOR_LIN.Leave
        FAKTOR_LIN.Appearance.ForeColor = FARBE_ANZ_V
        FAKTOR_LIN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "FAKTOR_MAX"
    ''' <summary>
    ''' Highlights the field and shows its hint; both are undone in FAKTOR_MAX_Leave.
    ''' </summary>
    Private Sub FAKTOR_MAX_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles FAKTOR_MAX.Enter
        FAKTOR_MAX.Appearance.ForeColor = FARBE_AKT_V
        FAKTOR_MAX.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Maximalfaktor für diese Position.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Third field in the chain: Up returns to FAKTOR_LIN, and Down or Enter go on to FAKTOR_MIN.
    ''' </summary>
    Private Sub FAKTOR_MAX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FAKTOR_MAX.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                FAKTOR_LIN.Focus()
            Case System.Windows.Forms.Keys.Down
                FAKTOR_MIN.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                FAKTOR_MIN.Focus()
            Case System.Windows.Forms.Keys.F16
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colours and clears the hint set on Enter.
    ''' </summary>
    Private Sub FAKTOR_MAX_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles FAKTOR_MAX.Leave
        FAKTOR_MAX.Appearance.ForeColor = FARBE_ANZ_V
        FAKTOR_MAX.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "FAKTOR_MIN"
    ''' <summary>
    ''' Highlights the field and shows its hint; both are undone in FAKTOR_MIN_Leave.
    ''' </summary>
    Private Sub FAKTOR_MIN_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles FAKTOR_MIN.Enter
        FAKTOR_MIN.Appearance.ForeColor = FARBE_AKT_V
        FAKTOR_MIN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Minimalfaktor für diese Position.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Last field in the chain: Up returns to FAKTOR_MAX, and Down or Enter leave the fields by
    ''' focusing F5 instead of wrapping round to SUMME_SOL.
    ''' </summary>
    Private Sub FAKTOR_MIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FAKTOR_MIN.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                FAKTOR_MAX.Focus()
            Case System.Windows.Forms.Keys.Down
                F5.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                F5.Focus()
            Case System.Windows.Forms.Keys.F16
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colours and clears the hint, as in the other three Leave handlers.
    ''' </summary>
    Private Sub FAKTOR_MIN_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles FAKTOR_MIN.Leave
        FAKTOR_MIN.Appearance.ForeColor = FARBE_ANZ_V
        FAKTOR_MIN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

End Class
