' Sets up the EK215 grid each time its layout is initialised. Grid-wide borders, selection,
' highlight and active-cell styling come first. Then every column of band 0 is walked: KA1 to KA9
' become editable columns whose captions and tooltips are built from the form's k1_… to k9_…
' fields, and every other column is hidden. After that the nine KA columns are put back into fixed
' order. If anything throws, the error goes to GL.Fehlermeldung and the handler returns at once.
' Otherwise the saved grid layout is loaded when iBSLayoutVerwalten is set, the grid is translated
' and it is shown.
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub EK215_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles EK215.InitializeLayout

        ' These three settings sit outside the Try, so the solid borders and vertical centring
        ' hold even when the column setup below fails and the handler exits early.
        EK215.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        EK215.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        EK215.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        ' Any exception from here to the end of the position block leaves the saved-layout load,
        ' the translation and Show undone, because the Catch ends the Sub.
        Try
            '----- Columns eines Bandes einstellen
            Dim _band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            'Anzahl MultirowLevel einstellen
            _band.LevelCount = 1
            ' With one level and hidden group headers, the single group "T1" only ties the columns
            ' together; no extra header row shows above them.
            _band.GroupHeadersVisible = False
            '****************************************

            '***** CaptionGroup Namen eingeben     
            _band.Groups.Clear()
            ' Clearing first keeps a second InitializeLayout from stacking a duplicate "T1" group,
            ' since the loop looks the group up by that key.
            _band.Groups.Add("T1") ' Gruppe für HEADERKAPTION
            '***** In der Headerkaption angezeigter TextObjektName
            e.Layout.GroupByBox.Hidden = True

            ' When the menu item is checked, columns keep their set widths (50 for the KA columns)
            ' and the grid can scroll sideways. Otherwise all columns are stretched or shrunk to
            ' fill the grid's width.
            If tsm_GRID_FIX.Checked = True Then
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            Else
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            End If

            'leere Rows nicht darstllen
            e.Layout.EmptyRowSettings.ShowEmptyRows = False

            'Anzeige bei fehlerhaften Inhalt einer Cell
            EK215.DisplayLayout.Override.InvalidValueBehavior = Infragistics.Win.UltraWinGrid.InvalidValueBehavior.RevertValueAndRetainFocus

            ' RowSelector abschalten
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            'Zeilennummerierung Einträge
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            ' The selector header, style, image and colour are still set here, even though row
            ' selectors are switched off just above.
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' At most one row can be selected at a time.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never

            ' Active-Colors übernehmen
            e.Layout.Override.ActiveRowAppearance.Reset()
            ' Reset drops any active row and cell appearance set earlier, so only the border
            ' settings that follow stand out when a cell is active.
            e.Layout.Override.ActiveCellAppearance.Reset()
            ' nur diese Zelle umrahmen im Edit-Modus
            e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
            ' The border thickness set just above comes from BAR_Global. This colour combines with
            ' it to frame only the active cell.
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            ' The header and row selector of the active cell's column and row get blue text, so
            ' the user can find the active cell by its header.
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

            ' Overlay-Select umkehren 
            EK215.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            ' The selection overlay uses the same thickness as the active-cell border, so a
            ' selected range and the active cell look alike.
            EK215.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness

            ' The overlay fill follows the system highlight colour rather than a fixed colour.
            EK215.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

            ' HotTrack für Spalten- und Zeilenauswahl
            EK215.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            ' Hover colours apply to every cell, including the disabled, hidden ones.
            EK215.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            '****************************************
            '____________________________________________________
            Dim _colIndex As Integer
            ' Each column is first disabled and placed in group "T1". The Select then turns only
            ' the nine KA columns back into edit mode. Keys are compared in lower case, so "KA1"
            ' and "ka1" both match.
            For Each _collist As Infragistics.Win.UltraWinGrid.UltraGridColumn In _band.Columns
                ' This is the default for every column. The Case Else branch never re-enables a
                ' column, so any column other than KA1–KA9 stays read-only as well as hidden.
                _collist.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                ' Zuordnung Columns zu Gruppen
                _collist.Group = _band.Groups("T1")

                'zurücksetzen der zu bearbeitenden Spalte beim jeden neuaufruf
                Select Case _collist.Key.ToLower
                    ' KA1 is the only column whose caption ends in " h". Its tooltip shows k1_mlb
                    ' with format "##0.00": for example 7.5 gives "7.50", 1234.567 gives
                    ' "1234.57", and 0 gives "0.00".
                    Case "ka1"
                        ' When the flag is exactly "T", the plain caption is used. Any other
                        ' value, including empty, puts the "▪" marker in front, e.g. "▪" & k1_bez
                        ' & " h". For KA1 the tooltip is the same in both branches.
                        If k1_mls = "T" Then
                            _collist.Header.Caption = k1_bez & " h"
                            _collist.Header.ToolTipText = "Kalkulatorischer ML: " & k1_mlb.ToString("##0.00") & " €"
                        Else
                            _collist.Header.Caption = "▪" & k1_bez & " h"
                            _collist.Header.ToolTipText = "Kalkulatorischer ML: " & k1_mlb.ToString("##0.00") & " €"
                        End If
                        _collist.Width = 50
                        ' Every KA column gets the descending sort indicator. Nothing else in this
                        ' handler sets sorting.
                        _collist.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        _collist.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        _collist.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        _collist.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ' This overrides the Disabled default set at the top of the loop, so the
                        ' user can edit values in this column.
                        _collist.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        _collist.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                        ' When ZEBRA_EIN is True, no cell colours are set here, and the colours
                        ' come from elsewhere.
                        If BAR_Global.ZEBRA_EIN = False Then
                            _collist.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            _collist.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        ' Row filtering is switched off for the KA columns. LevelCount is 1, so
                        ' Level 0 keeps each column in the band's single row level.
                        _collist.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        _collist.Level = 0

                    ' KA2 to KA9 all follow this pattern. The caption ends in " €" and the tooltip
                    ' shows the matching k…_bfa value joined as text.
                    Case "ka2"
                        ' With a flag other than "T", both the caption and the tooltip change: the
                        ' caption gets the "▪" prefix, and the tooltip gets the bracketed German
                        ' note appended.
                        If k2_mls = "T" Then
                            _collist.Header.Caption = k2_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k2_bfa
                        Else
                            _collist.Header.Caption = "▪" & k2_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k2_bfa & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
                        End If

                        ' From here on the settings are the same as for KA1: width 50, centred
                        ' header, right-aligned cells, editable and not bold.
                        _collist.Width = 50
                        _collist.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        _collist.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        _collist.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        _collist.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        _collist.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        _collist.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                        If BAR_Global.ZEBRA_EIN = False Then
                            _collist.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            _collist.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        _collist.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        _collist.Level = 0

                    ' Same as KA2, using the k3_mls, k3_bez and k3_bfa fields.
                    Case "ka3"
                        If k3_mls = "T" Then
                            _collist.Header.Caption = k3_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k3_bfa
                        Else
                            _collist.Header.Caption = "▪" & k3_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k3_bfa & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
                        End If

                        _collist.Width = 50
                        _collist.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        _collist.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        _collist.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        _collist.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        _collist.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        _collist.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                        If BAR_Global.ZEBRA_EIN = False Then
                            _collist.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            _collist.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        _collist.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        _collist.Level = 0

                    ' Same as KA2, using the k4_… fields.
                    Case "ka4"
                        If k4_mls = "T" Then
                            _collist.Header.Caption = k4_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k4_bfa
                        Else
                            _collist.Header.Caption = "▪" & k4_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k4_bfa & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
                        End If
                        _collist.Width = 50
                        _collist.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        _collist.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        _collist.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        _collist.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        _collist.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        _collist.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                        If BAR_Global.ZEBRA_EIN = False Then
                            _collist.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            _collist.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        _collist.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        _collist.Level = 0

                    ' Same as KA2, using the k5_… fields.
                    Case "ka5"
                        If k5_mls = "T" Then
                            _collist.Header.Caption = k5_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k5_bfa
                        Else
                            _collist.Header.Caption = "▪" & k5_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k5_bfa & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
                        End If
                        _collist.Width = 50
                        _collist.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        _collist.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        _collist.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        _collist.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        _collist.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        _collist.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                        If BAR_Global.ZEBRA_EIN = False Then
                            _collist.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            _collist.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        _collist.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        _collist.Level = 0

                    ' Same as KA2, using the k6_… fields.
                    Case "ka6"
                        If k6_mls = "T" Then
                            _collist.Header.Caption = k6_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k6_bfa
                        Else
                            _collist.Header.Caption = "▪" & k6_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k6_bfa & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
                        End If
                        _collist.Width = 50
                        _collist.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        _collist.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        _collist.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        _collist.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        _collist.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        _collist.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                        If BAR_Global.ZEBRA_EIN = False Then
                            _collist.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            _collist.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        _collist.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        _collist.Level = 0

                    ' Same as KA2, using the k7_… fields.
                    Case "ka7"
                        If k7_mls = "T" Then
                            _collist.Header.Caption = k7_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k7_bfa
                        Else
                            _collist.Header.Caption = "▪" & k7_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k7_bfa & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
                        End If
                        _collist.Width = 50
                        _collist.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        _collist.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        _collist.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        _collist.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        _collist.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        _collist.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                        If BAR_Global.ZEBRA_EIN = False Then
                            _collist.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            _collist.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        _collist.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        _collist.Level = 0

                    ' Same as KA2, using the k8_… fields.
                    Case "ka8"
                        If k8_mls = "T" Then
                            _collist.Header.Caption = k8_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k8_bfa
                        Else
                            _collist.Header.Caption = "▪" & k8_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k8_bfa & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
                        End If

                        _collist.Width = 50
                        _collist.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        _collist.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        _collist.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        _collist.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        _collist.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        _collist.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                        If BAR_Global.ZEBRA_EIN = False Then
                            _collist.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            _collist.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        _collist.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        _collist.Level = 0

                    ' Same as KA2, using the k9_… fields.
                    Case "ka9"
                        If k9_mls = "T" Then
                            _collist.Header.Caption = k9_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k9_bfa
                        Else
                            _collist.Header.Caption = "▪" & k9_bez & " €"
                            _collist.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k9_bfa & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
                        End If

                        _collist.Width = 50
                        _collist.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                        _collist.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        _collist.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        _collist.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        _collist.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        _collist.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                        If BAR_Global.ZEBRA_EIN = False Then
                            _collist.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            _collist.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        _collist.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        _collist.Level = 0

                    ' Any column outside KA1–KA9 is hidden and taken out of the column chooser, so
                    ' the user cannot show it again from the grid. It also keeps the Disabled
                    ' activation set above.
                    Case Else
                        _collist.Hidden = True
                        _collist.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next
            ' The counter sets the visible positions in order: KA1 gets 0, KA2 gets 1, and so on
            ' until KA9 gets 8. If any of these keys is missing from the band, Item throws and the
            ' Catch ends the handler.
            _colIndex = 0
            '--------------------------------------------------------
            '**** ColumnsÄnderung wird mit den Voreinstellungen überschrieben 
            '**** PositionsÄnderung erfasst (an VisiblePosition ist nichts zu ändern!)

            e.Layout.Bands(0).Columns.Item("KA1").Header.VisiblePosition = _colIndex
            _colIndex += 1
            e.Layout.Bands(0).Columns.Item("KA2").Header.VisiblePosition = _colIndex
            _colIndex += 1
            e.Layout.Bands(0).Columns.Item("KA3").Header.VisiblePosition = _colIndex
            _colIndex += 1
            e.Layout.Bands(0).Columns.Item("KA4").Header.VisiblePosition = _colIndex
            _colIndex += 1
            e.Layout.Bands(0).Columns.Item("KA5").Header.VisiblePosition = _colIndex
            _colIndex += 1
            e.Layout.Bands(0).Columns.Item("KA6").Header.VisiblePosition = _colIndex
            _colIndex += 1
            e.Layout.Bands(0).Columns.Item("KA7").Header.VisiblePosition = _colIndex
            _colIndex += 1
            e.Layout.Bands(0).Columns.Item("KA8").Header.VisiblePosition = _colIndex
            _colIndex += 1
            ' The final increment leaves _colIndex at 9, a value that is not used afterwards.
            e.Layout.Bands(0).Columns.Item("KA9").Header.VisiblePosition = _colIndex
            _colIndex += 1

            '--------------------------------------------------------
        Catch ex As Exception
            ' A stack trace of the current call is captured and passed together with the
            ' exception. Exit Sub then skips the layout load, the translation and Show, so the
            ' grid stays as far as the Try got.
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
        ' This runs only when the Try finished without an exception. It sets the ink button again,
        ' after all the column work.
        e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never

        '----- Layout anwenden
        If EK215.iBSLayoutVerwalten Then EK215.iBSLayoutLaden()

        ' Translation runs after the optional saved-layout load, so captions set above or restored
        ' from the saved layout pass through iBSTranslateGrid before the grid is shown.
        GL.iBSTranslate.iBSTranslateGrid(EK215)

        ' The grid is made visible only when the whole handler succeeded. After the early exit in
        ' the Catch, Show is not called here.
        EK215.Show()
    End Sub
End Class
