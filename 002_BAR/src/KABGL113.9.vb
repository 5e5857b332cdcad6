' Sets up the look and behaviour of the OZANZ position grid each time Infragistics raises its
' InitializeLayout event, while the status bar reports the work. BAR_Global.ZEBRA_EIN picks
' between two colour schemes: the zebra scheme via iBSuGrid_InitFarben plus active-row colours, or
' solid borders with fixed per-column colours. The handler puts every column of the first band
' into one hidden group, sets known columns by key (caption, width, alignment, editability,
' filtering), hides all others and fixes their left-to-right order. It then translates the grid,
' may load a saved layout, and shows the grid; any exception along the way ends the handler early.
Imports GL
Imports Infragistics.Win
Partial Friend Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Private Fields"
#End Region

#Region "EVENTS"

#Region "OZANZ"

    ''' <summary>
    ''' Runs whenever the grid lays itself out again, for example after a new data source is bound,
    ''' so every setting here is applied again on each rebind. The steps run in order: colour
    ''' scheme, band and column setup, active-row colours, translation, saved layout, then Show.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        ' Repaints the form right away so the status text is visible while the rest of the layout
        ' work runs.
        Me.Refresh()

        Dim bnd As Infragistics.Win.UltraWinGrid.UltraGridBand

        ' Zebra mode hands row colouring to iBSuGrid_InitFarben with the two POANZ colour pairs.
        ' Otherwise cells get solid borders here and each known column gets the OZANZ or TLANZ
        ' fore/back colours in the Select Case below.
        If BAR_Global.ZEBRA_EIN Then
            iBSuGrid_InitFarben(OZANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
        Else
            OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try

            ' Only the first band is set up column by column. The zebra active-row loop further
            ' down covers every band.
            bnd = e.Layout.Bands(0)
            ' One level and a single group "T1" with its header hidden: all columns are later
            ' moved into T1 at level 0, so the grid shows one flat row per record.
            bnd.LevelCount = 1
            bnd.Groups.Clear()
            bnd.GroupHeadersVisible = False
            bnd.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True

            ' With ResizeAllColumns the grid scales columns to fill its width, so the Width values
            ' set below act as relative proportions rather than exact pixel sizes.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            ' Fills the unused area below the last record with empty rows instead of blank
            ' background.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 9999

            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

            ' The active row and cell appearances are reset here, before the zebra block near the
            ' end sets ActiveRowAppearance colours. Moving this reset after that block would wipe
            ' those colours again.
            e.Layout.Override.ActiveRowAppearance.Reset()
            e.Layout.Override.ActiveCellAppearance.Reset()
            ' The active cell and the selection overlay share the same thickness from
            ' BAR_Global.ActiveCellBorderThickness, so the two outlines stay consistent.
            e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

            OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            OZANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
            OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            ' Row height comes from ozanz_zh. The cell font size comes from whichever tsm_09 to
            ' tsm_12 menu item is checked, tested in that order. For example, if tsm_10 and tsm_12
            ' are both checked, 10 pt wins; if none is checked, the size falls back to 8 pt.
            OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh
            If tsm_09.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            ' MARK is set up as a checkbox before the loop. The loop below sets its group and
            ' level again along with every other column.
            bnd.Columns("MARK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
            bnd.Columns("MARK").Group = bnd.Groups("T1")
            bnd.Columns("MARK").Level = 0

            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
            ' Every column starts as Disabled and is placed in group T1. Inside the Select Case,
            ' MARK becomes AllowEdit and most value columns become ActivateOnly. DROZ, KURZ and
            ' GWNR set no activation, so they stay Disabled.
            For Each col In bnd.Columns
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                col.Group = bnd.Groups("T1")
                ' Keys are compared in lower case, so a column keyed "DROZ" lands in the "droz"
                ' case. The VisiblePosition lookups further down use the upper-case keys.
                Select Case col.Key.ToLower
                    Case "mark"
                        ' The MARK header has no caption and shows only a centred icon. MARK is
                        ' the only column whose cells can be edited.
                        col.Header.Caption = ""
                        col.Header.Appearance.Image = My.Resources.opts_16
                        col.Header.Appearance.ImageHAlign = HAlign.Center
                        col.Header.ToolTipText = "Aktiviert: Positions ist markiert."
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        col.Width = 20
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not BAR_Global.ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            col.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.TabStop = True

                    Case "droz"
                        ' The position header includes HITS in brackets. Because this handler runs
                        ' again on each re-layout, the caption shows whatever HITS holds at that
                        ' moment.
                        col.Header.Caption = "Position " & "[" & HITS & "]"
                        col.Width = 70
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not BAR_Global.ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.TabStop = True

                    Case "lvme"
                        col.Header.Caption = "LV Menge"
                        col.Header.ToolTipText = "LV Menge laut Leistungsverzeichnis dieser Position"
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 70
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.CellAppearance.TextHAlign = HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        col.TabStop = True

                    Case "vame"
                        col.Header.Caption = "VA Menge"
                        col.Header.ToolTipText = "VA-Menge laut Leistungsverzeichnis dieser Position"
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.Width = 70
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.CellAppearance.TextHAlign = HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        col.TabStop = True

                    Case "me__"
                        col.Header.Caption = "ME"
                        col.Header.ToolTipText = "Mengeneinheit"
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not BAR_Global.ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        ' Filtering is turned on for ME, Art, Kurztext, Gewerk and Na. only. The
                        ' quantity, price, percentage and MARK columns have it turned off.
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        col.Level = 0
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        col.TabStop = True

                    Case "part"
                        col.Header.Caption = "Art"
                        col.Header.ToolTipText = "Positionsart"
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not BAR_Global.ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        col.Level = 0
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        col.TabStop = True

                    Case "kurz"
                        col.Header.Caption = "Kurztext"
                        col.Width = 190
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not BAR_Global.ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        col.Level = 0
                        col.TabStop = True

                    Case "epzi"
                        col.Header.Caption = "Festpreis €"
                        col.Header.ToolTipText = "Festpreis/Ziel-EP dieser Position"
                        col.Width = 70
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        col.TabStop = True

                    Case "epka"
                        col.Header.Caption = "Kalkuliert €"
                        col.Header.ToolTipText = "Kalkulierter EP dieser Position"
                        col.Width = 70
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        col.TabStop = True

                    Case "epfa"
                        col.Header.Caption = "Rechnungs €"
                        col.Header.ToolTipText = "EP Faktura dieser Position"
                        col.Width = 70
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        col.TabStop = True

                    Case "gwnr"
                        col.Header.Caption = "Gewerk"
                        col.Header.ToolTipText = "Gewerk der Position"
                        col.Width = 60
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Left
                        If Not BAR_Global.ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        col.Level = 0
                        col.TabStop = True

                    Case "proz"
                        col.Header.Caption = "%"
                        col.Header.ToolTipText = "Nachlaß [-] oder Zulage auf der Position"
                        col.Width = 35
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        col.TabStop = True

                    Case "nanr"
                        col.Header.Caption = "Na."
                        col.Header.ToolTipText = "Nachtragsnummer"
                        col.Width = 30
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        col.Level = 0
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        col.TabStop = True

                    ' Any column whose key is not one of the thirteen listed above is hidden. New
                    ' fields in the data source therefore stay invisible until they get a case
                    ' here.
                    Case Else
                        col.Hidden = True

                End Select
            Next

            ' The counter gives the thirteen shown columns positions 0 (MARK) to 12 (NANR) in the
            ' order written below. To insert a column, add a block at the right place and the
            ' positions after it shift by one.
            Dim spalte As Integer = 0
            '0
            e.Layout.Bands(0).Columns("MARK").Header.VisiblePosition = spalte
            spalte += 1
            '1
            e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = spalte
            spalte += 1
            '2
            e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = spalte
            spalte += 1
            '3
            e.Layout.Bands(0).Columns("VAME").Header.VisiblePosition = spalte
            spalte += 1
            '4
            e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = spalte
            spalte += 1
            '5
            e.Layout.Bands(0).Columns("PART").Header.VisiblePosition = spalte
            spalte += 1
            '6
            e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = spalte
            spalte += 1
            '7
            e.Layout.Bands(0).Columns("EPZI").Header.VisiblePosition = spalte
            spalte += 1
            '8
            e.Layout.Bands(0).Columns("EPKA").Header.VisiblePosition = spalte
            spalte += 1
            '9
            e.Layout.Bands(0).Columns("EPFA").Header.VisiblePosition = spalte
            spalte += 1
            '10
            e.Layout.Bands(0).Columns("GWNR").Header.VisiblePosition = spalte
            spalte += 1
            '11
            e.Layout.Bands(0).Columns("PROZ").Header.VisiblePosition = spalte
            spalte += 1
            '12
            e.Layout.Bands(0).Columns("NANR").Header.VisiblePosition = spalte
            spalte += 1


        Catch ex As Exception
            ' Any exception in the setup above goes to Fehlermeldung together with the current
            ' stack trace, and the handler then exits. The active-row colours, translation, saved
            ' layout and Show below are skipped in that case.
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        End Try

        ' Only in zebra mode do the active-row colours come from AKT_ZEILE_V/H. They are applied
        ' to every band, not just band 0.
        If BAR_Global.ZEBRA_EIN = True Then
            Try
                Dim B As Infragistics.Win.UltraWinGrid.UltraGridBand
                For Each B In OZANZ.DisplayLayout.Bands
                    With B.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                Next B
            Catch ex As Exception
                ' A failure while setting these colours exits the handler the same way as above,
                ' so translation, layout loading and Show are skipped.
                Dim st As New StackTrace()
                Dim fm As New Fehlermeldung(st, ex)
                Exit Sub
            End Try
        End If

        ' Translation runs after all captions and tooltips above have been assigned, including the
        ' HITS count in the position header.
        iBSTranslate.iBSTranslateGrid(OZANZ)

        ' The saved layout is loaded only when the grid's iBSLayoutVerwalten flag is set. It runs
        ' after all the defaults above, so whatever it applies lands on top of them.
        If OZANZ.iBSLayoutVerwalten = True Then
            OZANZ.iBSLayoutLaden()
        End If

        ' The grid is shown only when every step above succeeded. The Exit Sub in either Catch
        ' skips this call.
        OZANZ.Show()

    End Sub

#End Region

#End Region

End Class
