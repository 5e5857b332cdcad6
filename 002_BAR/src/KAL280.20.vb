' Sets up the GOANZ grid's look and columns when its layout is built, and handles sort clicks on
' the GWANZ and BIANZ grids. The layout handler applies either the zebra colours or plain solid
' borders, puts every band-0 column into one group and disables them all, then re-styles five
' known columns (MAR, DOZ, LVM, DIM, TEX) and hides the rest. After that it orders those five,
' translates the grid, lays GOANZ over BIANZ and shows it. The two sort handlers share one rule:
' when DRU is the first sorted column of band 0, every top-level row's DRU value is inverted.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Partial Public Class KAL280
  Inherits CYLARIA.ENTW.iBS.iBSForm

  ''' <summary>
  ''' Runs each time GOANZ builds its layout. The status text and Refresh come first so the message
  ''' is painted before the slower column setup runs.
  ''' </summary>
  Private Sub GOANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles GOANZ.InitializeLayout
    iBS_SetStatusText("Aufbereiten Positionsanzeige (Gewerk)...")
    Me.Refresh()

    ' Zebra-Einstellungen übernehmen
    If (ZEBRA_EIN = True) Then
      ' With zebra on, colours come from iBSuGrid_InitFarben; otherwise borders are solid and text
      ' is centred vertically, and each column below sets its own fore and back colours instead.
      iBSuGrid_InitFarben(GOANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
    Else
      GOANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
      GOANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
      GOANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
    End If

    iBS_SetStatusText("Aufbereiten Positionsanzeige...")
    Me.Refresh()

    Try

      With e.Layout.Bands(0)

        ' With ExternalSortMulti the grid shows sort indicators on header clicks but leaves the
        ' row order to code.
        .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.ExternalSortMulti
        .Override.HeaderAppearance.FontData.Bold = DefaultableBoolean.True

        ' A single level and one group T1 with its header hidden, so every column sits in one
        ' unlabelled group.
        .LevelCount = 1                   ' Verschiedene Gruppen (immer nur die letzte Gruppe ist editierbar, alle anderen dienen nur zur Ansicht)
        .Groups.Clear()
        .GroupHeadersVisible = False
        .Groups.Add("T1")

        e.Layout.GroupByBox.Hidden = True
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        e.Layout.EmptyRowSettings.ShowEmptyRows = True

        e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
        e.Layout.Override.RowSelectors = DefaultableBoolean.False
        e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
        e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
        e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

        e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
        e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
        e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
        e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
        ' Extended cell selection (set below) can cover at most 10000 cells at once.
        e.Layout.Override.MaxSelectedCells = 10000
        e.Layout.Override.ShowInkButton = ShowInkButton.Always
        e.Layout.Override.RowSizing = RowSizing.Sychronized
        e.Layout.Override.CellMultiLine = DefaultableBoolean.False

        GOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
        GOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

        e.Layout.Override.SelectTypeCell = SelectType.Extended
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None
        e.Layout.Override.CellClickAction = CellClickAction.CellSelect

        ' MAR is looked up by key before the loop; if the data has no MAR column this throws, the
        ' Catch below runs, and the grid is never translated or shown.
        .Columns("MAR").Style = ColumnStyle.CheckBox
        .Columns("MAR").Group = .Groups("T1")
        .Columns("MAR").Level = 0
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim cEnumerator As Infragistics.Win.UltraWinGrid.ColumnEnumerator = .Columns.GetEnumerator()
        While cEnumerator.MoveNext
          col = cEnumerator.Current
          ' Every column starts disabled; the cases below reopen only MAR for editing and LVM for
          ' activation, while DIM, TEX and DOZ stay disabled.
          col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

          col.Group = .Groups.Item("T1")

          ' Keys are lowercased, so "MAR" in the data matches "mar" here; any key without a case
          ' falls to Case Else and is hidden.
          Select Case col.Key.ToLower()
            Case "mar"
              col.Header.Caption = ""
              col.Header.Appearance.Image = My.Resources.opts_16
              col.Header.Appearance.ImageHAlign = HAlign.Center
              col.Header.ToolTipText = "Aktiviert: Diese markierte Position wird (in der Ausschreibung) gedruckt."
              col.Header.Appearance.TextHAlign = HAlign.Center
              col.Header.Appearance.BackColor = HeaderFarbe
              col.CellAppearance.FontData.Bold = DefaultableBoolean.True
              col.Width = 20
              ' MAR is the only editable cell, a checkbox the user ticks per position.
              col.CellActivation = Activation.AllowEdit
              col.CellAppearance.TextHAlign = HAlign.Left
              If Not ZEBRA_EIN Then
                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                col.CellAppearance.BackColor = TLANZ_FARBE_H
              End If
              col.AllowRowFiltering = DefaultableBoolean.False
              col.Level = 0
              col.TabStop = True
            Case "doz"
              col.Header.Caption = "OZ"
              col.Width = 70
              col.Header.Appearance.TextHAlign = HAlign.Center
              col.Header.Appearance.BackColor = HeaderFarbe
              col.CellAppearance.TextHAlign = HAlign.Left
              col.CellActivation = Activation.Disabled
              If Not ZEBRA_EIN Then
                col.CellAppearance.ForeColor = POANZ_FARBE_V1
                col.CellAppearance.BackColor = POANZ_FARBE_H1
              End If
              col.AllowRowFiltering = DefaultableBoolean.False
              col.TabStop = False
              col.Level = 0
            Case "lvm"
              col.Header.Caption = "LV Menge"
              col.Width = 60
              col.Header.Appearance.TextHAlign = HAlign.Center
              col.Header.Appearance.BackColor = HeaderFarbe
              col.CellAppearance.TextHAlign = HAlign.Right
              ' ActivateOnly lets the cell take focus and be selected or copied, but not edited.
              col.CellActivation = Activation.ActivateOnly
              If Not ZEBRA_EIN Then
                col.CellAppearance.ForeColor = POANZ_FARBE_V1
                col.CellAppearance.BackColor = POANZ_FARBE_H1
              End If
              col.AllowRowFiltering = DefaultableBoolean.False
              col.TabStop = False
              col.Level = 0
            Case "dim"
              col.Header.Caption = "ME"
              col.Width = 40
              col.Header.Appearance.TextHAlign = HAlign.Center
              col.Header.Appearance.BackColor = HeaderFarbe
              col.CellAppearance.TextHAlign = HAlign.Left
              If Not ZEBRA_EIN Then
                col.CellAppearance.ForeColor = POANZ_FARBE_V1
                col.CellAppearance.BackColor = POANZ_FARBE_H1
              End If
              col.AllowRowFiltering = DefaultableBoolean.False
              col.TabStop = False
              col.Level = 0
            Case "tex"
              ' The caption is built from GEWERK_NR and GEWERK_BZ when the layout is made, so
              ' later changes to those values show only after the layout is rebuilt.
              col.Header.Caption = "Positionen von: " & GEWERK_NR & " - " & GEWERK_BZ
              col.Width = 190
              col.Header.Appearance.TextHAlign = HAlign.Left
              col.Header.Appearance.BackColor = HeaderFarbe
              col.CellAppearance.TextHAlign = HAlign.Left
              col.CellMultiLine = DefaultableBoolean.False
              If Not ZEBRA_EIN Then
                col.CellAppearance.ForeColor = POANZ_FARBE_V1
                col.CellAppearance.BackColor = POANZ_FARBE_H1
              End If
              col.AllowRowFiltering = DefaultableBoolean.False
              col.TabStop = False
              col.Level = 0
            Case Else
              col.Hidden = True
              ' Excluding hidden columns from the column chooser stops the user from bringing them
              ' back.
              col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
          End Select
        End While

        ' ColN counts up from 0, giving MAR 0, DOZ 1, LVM 2, DIM 3 and TEX 4 left to right.
        Dim ColN As Integer = 0
        e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = ColN : ColN += 1
        e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = ColN : ColN += 1
        e.Layout.Bands(0).Columns("LVM").Header.VisiblePosition = ColN : ColN += 1
        e.Layout.Bands(0).Columns("DIM").Header.VisiblePosition = ColN : ColN += 1
        e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = ColN : ColN += 1

      End With

    Catch ex As Exception
      ' The error is reported, then Exit Sub skips the active-row colours, translation, sizing and
      ' Show.
      Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
      Exit Sub
    End Try

    ' Only in zebra mode does every band, not just band 0, get the AKT_ZEILE colours for its
    ' active row.
    If (ZEBRA_EIN) Then
      Try
        Dim bandEnum As BandEnumerator = Me.GOANZ.DisplayLayout.Bands.GetEnumerator
        While bandEnum.MoveNext
          Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = bandEnum.Current
          With band.Override
            .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
            .ActiveRowAppearance.BackColor = AKT_ZEILE_H
          End With
        End While
      Catch ex As Exception
        Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Exit Sub
      End Try
    End If

    ' Translation runs after all captions and tooltips above are set.
    GL.iBSTranslate.iBSTranslateGrid(GOANZ)

    With GOANZ
      ' GOANZ takes the size and position of BIANZ so it appears in the same place on the form.
      .Width = BIANZ.Width
      .Height = BIANZ.Height
      .Location = BIANZ.Location
      .Show()
      ' A stored layout is loaded last, after all defaults above have been applied.
      If .iBSLayoutVerwalten Then .iBSLayoutLaden()
    End With

  End Sub

  ''' <summary>
  ''' Reacts to header sort clicks on GWANZ, using a sort click on DRU to invert the DRU value of
  ''' every row.
  ''' </summary>
  Private Sub GWANZ_BeforeSortChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles GWANZ.BeforeSortChange
    Try
      If e.Band.Index > 0 Then Exit Sub   ' nur aktuellen Sortabbild-Anzeige - keine Unterbänder
      Dim grid As Infragistics.Win.UltraWinGrid.UltraGrid = DirectCast(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
      Dim FName As String
      ' Only the first sorted column is checked; if DRU is sorted second, behind another column,
      ' nothing is inverted.
      If e.SortedColumns.Count > 0 Then
        FName = ""
        Select Case e.SortedColumns(0).Key.ToUpper()
          Case "DRU"
            Dim Row As UltraGridRow
            ' GWANZ.Rows holds the top-level rows, matching the band-0 check above.
            Dim RowEnum As RowEnumerator = GWANZ.Rows.GetEnumerator
            While RowEnum.MoveNext
              Row = RowEnum.Current
              ' Any value other than True becomes True, so rows with True, False, True become
              ' False, True, False.
              If Row.Cells("DRU").Value = True Then
                Row.Cells("DRU").Value = False
              Else
                Row.Cells("DRU").Value = True
              End If
            End While
        End Select
      End If
    Catch ex As Exception
      ' Errors are reported and the handler returns normally.
      Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
    End Try
  End Sub

  ''' <summary>
  ''' Same DRU inversion as the GWANZ handler, applied to the rows of BIANZ.
  ''' </summary>
  Private Sub BIANZ_BeforeSortChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles BIANZ.BeforeSortChange
    Try
      If e.Band.Index > 0 Then Exit Sub   ' nur aktuellen Sortabbild-Anzeige - keine Unterbänder
      Dim grid As Infragistics.Win.UltraWinGrid.UltraGrid = DirectCast(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
      Dim FName As String
      If e.SortedColumns.Count > 0 Then
        FName = ""
        ' Only the first sorted column's key, uppercased, is compared, so "dru" and "DRU" both
        ' match.
        Select Case e.SortedColumns(0).Key.ToUpper()
          Case "DRU"
            Dim Row As UltraGridRow
            Dim RowEnum As RowEnumerator = BIANZ.Rows.GetEnumerator
            While RowEnum.MoveNext
              Row = RowEnum.Current
              ' Each click inverts each row's value, so two clicks restore the original ticks.
              If Row.Cells("DRU").Value = True Then
                Row.Cells("DRU").Value = False
              Else
                Row.Cells("DRU").Value = True
              End If
            End While
        End Select
      End If
    Catch ex As Exception
      Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
    End Try
  End Sub


End Class
