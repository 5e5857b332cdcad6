' Sets up the display of the position grid OZANZ each time the grid raises InitializeLayout,
' starting from the root band. It applies either the zebra colours or solid borders. It then puts
' every column into one header-less group and sets captions, widths, number formats and edit
' rights per column; any column it does not know is hidden. Form state controls the details:
' AE_FELD picks which column loses its tab stop and whether the PROZ/EPFN pair or EPFA is shown,
' and the tsm_09 to tsm_12 menu items set the font size. Rows flagged in STUF are then tinted, the
' grid goes to GL.iBSTranslate, a managed layout may be loaded, and the grid is shown. An
' exception while building the layout is passed to GL.Fehlermeldung and ends the handler before
' the grid is shown.
Partial Class KABSA113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub OZANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

      ' Allgemeine Spalteneigenschaften der Anzeige
      MyBase.iBS_SetStatusText("Aufbereiten Positionsanzeige...")
      ' Refresh repaints the form at once, so the status text is visible before the long layout
      ' work below begins.
      Me.Refresh()

      ' Besonderheiten für Zebra-Modus:
      If ZEBRA_EIN Then
        ' In zebra mode the colours come from this call, which is why every column case below sets
        ' its own fore and back colour only when ZEBRA_EIN is off; otherwise those colours would
        ' override the zebra colours.
        Call BAR_Subs.iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
      Else
        ' Without zebra colouring, solid cell and row borders with vertically centred text keep
        ' the rows apart.
        OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
      End If


      Try


        ' Only the root band is configured; the grid is treated as a flat list of positions.
        With e.Layout.Bands(0)

          ' One level and a single group T1 with hidden group headers give a plain one-line row,
          ' while all columns still belong to the same group.
          .LevelCount = 1

          .Groups.Clear()
          .GroupHeadersVisible = False

          .Groups.Add("T1")

          e.Layout.GroupByBox.Hidden = True

          ' With ResizeAllColumns the grid stretches the columns to fill its width, so the widths
          ' set per column act as starting sizes relative to each other rather than fixed pixel
          ' widths.
          e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
          ' Empty rows fill the space below the last position, so a short list still fills the
          ' grid area.
          e.Layout.EmptyRowSettings.ShowEmptyRows = True


          ' EFB_ als Graphik
          .Columns("EFB_").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
          .Columns("EFB_").Group = .Groups("T1")
          .Columns("EFB_").Level = 0

          ' MAUS als Graphik
          .Columns("MAUS").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
          .Columns("MAUS").Group = .Groups("T1")
          .Columns("MAUS").Level = 0

          ' Row selectors are shown without numbers, and their header carries the docs_32 image.
          e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
          e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
          e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
          e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard

          e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
          e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

          ' Only one row can be selected at a time.
          e.Layout.Override.MaxSelectedRows = 1

          e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable


          ' The same ActiveCellBorderThickness value is used for the active cell border and for
          ' the selection overlay below, so both frames have the same width.
          e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
          e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
          e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
          e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

          OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
          OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
          OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

          OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
          OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

          ' Row height comes from ozanz_zh and applies to every row of the layout.
          OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

          ' The first checked item wins: if tsm_10 and tsm_12 were both checked, the size would be
          ' 10. With none of the four checked the font is 8 point.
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


          ' Every column passes through this loop, so each one ends up either configured by a case
          ' below or hidden by Case Else.
          Dim uc As Infragistics.Win.UltraWinGrid.UltraGridColumn
          For Each uc In .Columns

            ' Every column starts read-only; cases that allow input switch back to AllowEdit or
            ' ActivateOnly. DROZ and KURZ keep this default and cannot be edited.
            uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            uc.Group = .Groups("T1")

            ' The key is lowercased so the match does not depend on the spelling of the data
            ' source; the case labels must therefore stay in lower case.
            Select Case uc.Key.ToLower

              Case "droz" ' Positionstext
                ' The header shows the value of HITS; with HITS = 42 the caption reads "Position
                ' [42]".
                uc.Header.Caption = "Position [" & HITS & "]"
                uc.Width = 70

                uc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                uc.Header.Appearance.BackColor = HeaderFarbe

                uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                If Not ZEBRA_EIN Then
                  uc.CellAppearance.ForeColor = OZANZ_FARBE_V
                  uc.CellAppearance.BackColor = OZANZ_FARBE_H
                End If

                uc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                uc.Level = 0
                ' Position and short text are read-only, so Tab skips them.
                uc.TabStop = False

              Case "kurz" ' Kurztext
                uc.Header.Caption = "Kurztext"
                uc.Width = 190

                uc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                uc.Header.Appearance.BackColor = HeaderFarbe

                uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                If Not ZEBRA_EIN Then
                  uc.CellAppearance.ForeColor = OZANZ_FARBE_V
                  uc.CellAppearance.BackColor = OZANZ_FARBE_H
                End If

                uc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                uc.Level = 0

                uc.TabStop = False

              Case "lvme" ' LV Menge
                uc.Header.Caption = "LV Menge"
                uc.Header.ToolTipText = "Menge laut Leistungsverzeichnis dieser Position"
                uc.Width = 70

                uc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                uc.Header.Appearance.BackColor = HeaderFarbe

                uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                If Not ZEBRA_EIN Then
                  uc.CellAppearance.ForeColor = OZANZ_FARBE_V
                  uc.CellAppearance.BackColor = OZANZ_FARBE_H
                End If

                uc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                uc.Level = 0

                ' Three decimals are shown; the mask accepts a sign and up to nine integer digits.
                uc.Format = "N3"
                uc.MaskInput = "-nnn,nnn,nnn.nnn"


                uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                ' AE_FELD names the column that loses its tab stop: "01" for LV Menge, "02" for VA
                ' Menge, "03" for ME, "10" for Festpreis, "11" for EP Faktura, "05" for NaNr, "20"
                ' for EFB, "21" for BP, "30" for Maus and "35" for Druck OZ. For example, with
                ' AE_FELD = "02" only VAME is skipped by Tab, and every other editable column
                ' keeps its tab stop.
                If AE_FELD = "01" Then
                  uc.TabStop = False
                Else
                  uc.TabStop = True
                End If

              Case "vame" ' Voraussichtliche Menge
                uc.Header.Caption = "VA Menge"
                uc.Header.ToolTipText = "Voraussichtliche Ausführungsmenge dieser Position"
                uc.Width = 70

                uc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                uc.Header.Appearance.BackColor = HeaderFarbe

                uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                If Not ZEBRA_EIN Then
                  uc.CellAppearance.ForeColor = OZANZ_FARBE_V
                  uc.CellAppearance.BackColor = OZANZ_FARBE_H
                End If

                uc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                uc.Level = 0

                uc.Format = "N3"
                uc.MaskInput = "-nnn,nnn,nnn.nnn"

                uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                If AE_FELD = "02" Then
                  uc.TabStop = False
                Else
                  uc.TabStop = True
                End If


              Case "me__" ' Mengeneinheit
                uc.Header.Caption = "ME"
                uc.Header.ToolTipText = "Mengeneinheit"
                uc.Width = 30

                uc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                uc.Header.Appearance.BackColor = HeaderFarbe

                uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                If Not ZEBRA_EIN Then
                  uc.CellAppearance.ForeColor = OZANZ_FARBE_V
                  uc.CellAppearance.BackColor = OZANZ_FARBE_H
                End If

                uc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                uc.Level = 0

                uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                If AE_FELD = "03" Then
                  uc.TabStop = False
                Else
                  uc.TabStop = True
                End If


              Case "fest" ' Festpreis
                uc.Header.Caption = "Festpreis €"
                uc.Header.ToolTipText = "Fest- bzw. Ziel-EP dieser Position"

                uc.Width = 70

                uc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                uc.Header.Appearance.BackColor = HeaderFarbe

                uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                If Not ZEBRA_EIN Then
                  uc.CellAppearance.ForeColor = OZANZ_FARBE_V
                  uc.CellAppearance.BackColor = OZANZ_FARBE_H
                End If

                uc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                uc.Level = 0

                uc.Format = "N2"
                uc.MaskInput = "-nnn,nnn,nnn.nn"

                uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                If AE_FELD = "10" Then
                  uc.TabStop = False
                Else
                  uc.TabStop = True
                End If

              Case "proz" ' %
                uc.Header.Caption = "Zulage %"
                uc.Header.ToolTipText = "Zulage/Nachlaß auf diese Position"
                uc.Width = 70

                uc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                uc.Header.Appearance.BackColor = HeaderFarbe

                uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                If Not ZEBRA_EIN Then
                  uc.CellAppearance.ForeColor = OZANZ_FARBE_V
                  uc.CellAppearance.BackColor = OZANZ_FARBE_H
                End If

                uc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                uc.Level = 0

                uc.Format = "N2"
                ' Input allows four decimals but the display shows two, so an entered 1.2345 is
                ' shown as 1.23 outside edit mode.
                uc.MaskInput = "-nnn,nnn.nnnn"

                uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                ' PROZ is visible only when AE_FELD is "25"; in every other case the column is
                ' hidden.
                If AE_FELD = "25" Then
                  uc.TabStop = False
                Else
                  uc.Hidden = True
                End If

              Case "epfn" 'Neuer E-Preis
                uc.Header.Caption = "Neuer EP €"
                uc.Header.ToolTipText = ""
                uc.Width = 70

                uc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                uc.Header.Appearance.BackColor = HeaderFarbe

                uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                If Not ZEBRA_EIN Then
                  uc.CellAppearance.ForeColor = OZANZ_FARBE_V
                  uc.CellAppearance.BackColor = OZANZ_FARBE_H
                End If

                uc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                uc.Level = 0

                uc.Format = "N2"
                uc.MaskInput = "-nnn,nnn,nnn.nn"

                ' ActivateOnly lets the new unit price cell take focus and be selected or copied,
                ' but not edited, and Tab passes over it.
                uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                uc.TabStop = False
                ' The empty branch keeps EPFN visible only when AE_FELD is "25"; for any other
                ' value it is hidden.
                If AE_FELD = "25" Then
                Else
                  uc.Hidden = True
                End If


              Case "epfa" 'Fakturierter EP
                uc.Header.Caption = "EP Faktura €"
                uc.Header.ToolTipText = "Dieser EP wird für die Rechnungsschreibung genutzt!"
                uc.Width = 70

                uc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                uc.Header.Appearance.BackColor = HeaderFarbe

                uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                If Not ZEBRA_EIN Then
                  uc.CellAppearance.ForeColor = OZANZ_FARBE_V
                  uc.CellAppearance.BackColor = OZANZ_FARBE_H
                End If

                uc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                uc.Level = 0

                uc.Format = "N2"
                uc.MaskInput = "-nnn,nnn,nnn.nn"

                uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                If AE_FELD = "11" Then
                  uc.TabStop = False
                Else
                  uc.TabStop = True
                End If

                ' When AE_FELD is "25", PROZ and EPFN take EPFA's place, so EPFA is hidden. This
                ' matches the order of columns set after the loop.
                If AE_FELD = "25" Then
                  uc.Hidden = True
                End If

              Case "nanr" ' NaNr
                uc.Header.Caption = "NaNr"
                uc.Header.ToolTipText = "Nachtragsnummer"
                uc.Width = 30

                uc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                uc.Header.Appearance.BackColor = HeaderFarbe

                uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                If Not ZEBRA_EIN Then
                  uc.CellAppearance.ForeColor = OZANZ_FARBE_V
                  uc.CellAppearance.BackColor = OZANZ_FARBE_H
                End If

                uc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                uc.Level = 0

                uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                If AE_FELD = "05" Then
                  uc.TabStop = False
                Else
                  uc.TabStop = True
                End If


              Case "efb_" ' EFB
                uc.Header.Caption = "EFB"
                uc.Header.ToolTipText = "Aktiviert: Position ist eine EFB Position [-->EFB Teil 2 Liste]"

                uc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                uc.Header.Appearance.BackColor = HeaderFarbe

                uc.Width = 20

                ' Sorting is switched off for this narrow flag column; the same holds for BP and
                ' Maus.
                uc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                If Not ZEBRA_EIN Then
                  ' The flag columns use the TLANZ colours instead of the OZANZ colours used by
                  ' the text and number columns.
                  uc.CellAppearance.ForeColor = TLANZ_FARBE_V
                  uc.CellAppearance.BackColor = TLANZ_FARBE_H
                End If

                uc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                uc.Level = 0

                If AE_FELD = "20" Then
                  uc.TabStop = False
                Else
                  uc.TabStop = True
                End If

              Case "bp__" ' BP
                uc.Header.Caption = "BP"
                uc.Header.ToolTipText = "Aktiviert: Position ist eine Wiedervorlagenposition bzw. BieterPosition [-->Bieterliste]"

                uc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                uc.Header.Appearance.BackColor = HeaderFarbe

                uc.Width = 20

                uc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                If Not ZEBRA_EIN Then
                  uc.CellAppearance.ForeColor = TLANZ_FARBE_V
                  uc.CellAppearance.BackColor = TLANZ_FARBE_H
                End If

                uc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                uc.Level = 0

                If AE_FELD = "21" Then
                  uc.TabStop = False
                Else
                  uc.TabStop = True
                End If


              Case "maus" ' Maus
                uc.Header.Caption = "Maus"
                uc.Header.ToolTipText = "Aktiviert: Diese Position ist von der Mengenermittlung ausgeschlossen!"

                uc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                uc.Header.Appearance.BackColor = HeaderFarbe

                uc.Width = 20

                uc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                If Not ZEBRA_EIN Then
                  uc.CellAppearance.ForeColor = TLANZ_FARBE_V
                  uc.CellAppearance.BackColor = TLANZ_FARBE_H
                End If

                uc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                uc.Level = 0

                If AE_FELD = "30" Then
                  uc.TabStop = False
                Else
                  uc.TabStop = True
                End If


              Case "druck_oz" 'OZ für den Druck
                uc.Header.Caption = "Druck OZ"
                uc.Header.ToolTipText = ""

                uc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                uc.Header.Appearance.BackColor = HeaderFarbe

                uc.Width = 50

                uc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left


                If Not ZEBRA_EIN Then
                  uc.CellAppearance.ForeColor = TLANZ_FARBE_V
                  uc.CellAppearance.BackColor = TLANZ_FARBE_H
                End If

                uc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                uc.Level = 0

                If AE_FELD = "35" Then
                  uc.TabStop = False
                Else
                  uc.TabStop = True
                End If

              ' Any column not listed above is hidden, including STUF, whose value is still read
              ' below to tint rows.
              Case Else
                uc.Hidden = True

            End Select

          Next

          ' sp counts up as each column is placed, giving consecutive visible positions from 0.
          ' When AE_FELD is "25", PROZ and EPFN take positions 6 and 7 and MAUS ends at 11.
          ' Otherwise EPFA takes 6 and MAUS ends at 10.
          Dim sp As Integer = 0

          e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = sp : sp += 1
          e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = sp : sp += 1
          e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = sp : sp += 1
          e.Layout.Bands(0).Columns("VAME").Header.VisiblePosition = sp : sp += 1
          e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = sp : sp += 1
          e.Layout.Bands(0).Columns("FEST").Header.VisiblePosition = sp : sp += 1

          If AE_FELD = "25" Then
            e.Layout.Bands(0).Columns("PROZ").Header.VisiblePosition = sp : sp += 1
            e.Layout.Bands(0).Columns("EPFN").Header.VisiblePosition = sp : sp += 1
          Else
            e.Layout.Bands(0).Columns("EPFA").Header.VisiblePosition = sp : sp += 1
          End If

          e.Layout.Bands(0).Columns("NANR").Header.VisiblePosition = sp : sp += 1
          e.Layout.Bands(0).Columns("EFB_").Header.VisiblePosition = sp : sp += 1
          e.Layout.Bands(0).Columns("BP__").Header.VisiblePosition = sp : sp += 1
          e.Layout.Bands(0).Columns("MAUS").Header.VisiblePosition = sp : sp += 1

        End With

      Catch ex As Exception
        ' Any error while building the layout is handed to GL.Fehlermeldung together with a new
        ' StackTrace. The handler then exits, so the tinting, translation, layout loading and Show
        ' below do not run.
        Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False)
        Exit Sub
      End Try


      ' Besonderheiten für Zebra-Modus:
      If ZEBRA_EIN Then
        Try
          ' Zebra mode also gives the active row its own colours, in every band of the grid;
          ' without zebra mode no active-row colours are set here.
          For Each bd As Infragistics.Win.UltraWinGrid.UltraGridBand In OZANZ.DisplayLayout.Bands
            With bd.Override
              .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
              .ActiveRowAppearance.BackColor = AKT_ZEILE_H
            End With
          Next
        Catch ex As Exception
          Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False)
          Exit Sub

        End Try
      End If


      ' Rows whose hidden STUF cell holds True get a PeachPuff background in their seven main
      ' cells. Colours set on a cell override the column colours set above.
      For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
        If r.Cells("STUF").Value = True Then
          r.Cells("DROZ").Appearance.BackColor = Color.PeachPuff
          r.Cells("KURZ").Appearance.BackColor = Color.PeachPuff
          r.Cells("LVME").Appearance.BackColor = Color.PeachPuff
          r.Cells("VAME").Appearance.BackColor = Color.PeachPuff
          r.Cells("ME__").Appearance.BackColor = Color.PeachPuff
          r.Cells("FEST").Appearance.BackColor = Color.PeachPuff
          r.Cells("EPFA").Appearance.BackColor = Color.PeachPuff
        End If
      Next

      ' Called after all captions and tooltips are set, so it sees their final text.
      GL.iBSTranslate.iBSTranslateGrid(OZANZ)


      ' Loading the managed layout comes after all the defaults above, so whatever it sets is
      ' applied on top of them.
      If OZANZ.iBSLayoutVerwalten Then
        OZANZ.iBSLayoutLaden()
      End If

      ' The grid is shown only when no exception ended the handler earlier.
      OZANZ.Show()

    End Sub

  End Class
