' Sets up the OZANZ position grid each time its layout initializes and sets the number formats for
' its Excel export. The flag BAR_Global.ZEBRA_EIN chooses between shared zebra colouring and solid
' borders with colours set per column, and it also decides whether active-row colours are applied.
' Eleven known columns get captions, widths and alignment in a fixed visible order, and every
' other column is hidden. VAME is the only column the user can edit. Sums are added under GPLV,
' GPVA and DIFG, each row is tinted by comparing GPLV with GPVA, and a saved layout is loaded
' before the grid is shown.
Imports System.Text.RegularExpressions
Imports System.Drawing
Imports iBSWindowsControls2.Controls
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinMaskedEdit
Imports GL

Partial Friend Class KABVA220
    Inherits CYLARIA.ENTW.iBS.iBSForm


  '===========================================================================
  Private Sub OZANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
    '===========================================================================
    Dim col As UltraGridColumn
    Dim band As UltraGridBand
    Dim coll As Integer
    Dim Summary_CB As SummarySettings
    Dim Summary_CV As SummarySettings
    Dim Summary_DB As SummarySettings

    ' Refresh repaints the form so the status text is visible while the grid setup below runs.
    MyBase.iBS_SetStatusText("Aufbereiten Positionsanzeige...")
    Refresh()

    ' With zebra mode on, iBSuGrid_InitFarben receives the four POANZ colour values; otherwise
    ' cells and rows get solid borders and top-aligned text, and each column gets its own colours
    ' in the Select Case below.
    If BAR_Global.ZEBRA_EIN = True Then
      BAR_Subs.iBSuGrid_InitFarben(OZANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
    Else
      OZANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
      OZANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
      OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Top
    End If

    Try

      ' Only band 0 is configured; LevelCount 1 together with Level 0 on every visible column
      ' keeps each record on a single line.
      band = e.Layout.Bands(0)
      band.LevelCount = 1

      ' Gruppen aufbauen
      band.Groups.Clear()
      ' Clearing first leaves T1 as the only group on a repeated initialization, and hiding group
      ' headers keeps the single group from adding a header row.
      band.GroupHeadersVisible = False
      band.Groups.Add("T1")

      ' Layout
      e.Layout.GroupByBox.Hidden = True
      e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
      e.Layout.EmptyRowSettings.ShowEmptyRows = True
      e.Layout.Override.RowSelectors = DefaultableBoolean.True
      ' The row selector shows the row index, and its header carries the column chooser button
      ' with the docs_32 image, which the column tooltips refer to.
      e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
      e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
      e.Layout.Override.RowSelectorStyle = HeaderStyle.Default
      e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
      e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
      ' MaxSelectedRows 1 limits selection to one row at a time.
      e.Layout.Override.MaxSelectedRows = 1
      e.Layout.Override.ShowInkButton = ShowInkButton.Never

      e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
      e.Layout.Override.ActiveCellAppearance.BorderColor = System.Drawing.Color.DarkBlue
      e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = System.Drawing.Color.Blue
      e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = System.Drawing.Color.Blue
      OZANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
      OZANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
      OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

      OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
      OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

      ' The default row height comes from the ozanz_zh field.
      OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh

      ' The font size follows the first checked item in the order tsm_09, tsm_10, tsm_11, tsm_12,
      ' and falls back to 8 points when none is checked; if tsm_10 and tsm_12 are both checked, 10
      ' points is used.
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

      ' Every column starts as read-only and joins group T1, and the Select Case then overrides
      ' this for individual keys; keys are lowered so that "DROZ" matches "droz".
      For Each col In band.Columns
        col.CellActivation = Activation.NoEdit
        col.Group = band.Groups.Item("T1")

        Dim colbezeichner As String = col.Key.ToLower
        Select Case colbezeichner

          Case "droz"
            ' The caption shows the current value of HITS in brackets, so a value of 25 gives
            ' "Position [25]".
            col.Header.Caption = "Position [" & HITS & "]"
            col.Width = 70
            col.Header.Appearance.TextHAlign = HAlign.Center
            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
            col.CellAppearance.TextHAlign = HAlign.Center
            ' Per-column colours are set only outside zebra mode, because in zebra mode
            ' iBSuGrid_InitFarben supplies the colours.
            If Not BAR_Global.ZEBRA_EIN Then
              col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
              col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
            End If
            col.AllowRowFiltering = DefaultableBoolean.False
            col.Level = 0
            col.TabStop = False
          Case "lvme"
            col.Header.Caption = "LV Menge"
            col.Width = 60
            col.Header.Appearance.TextHAlign = HAlign.Right
            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
            col.CellAppearance.TextHAlign = HAlign.Right
            If Not BAR_Global.ZEBRA_EIN Then
              col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
              col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
            End If
            col.AllowRowFiltering = DefaultableBoolean.False
            col.Level = 0
            col.TabStop = False
            ' Three decimals with group separators in the current culture, so 1234.5 is displayed
            ' as 1,234.500 under an English culture.
            col.Format = "###,###,##0.000"
          Case "vame"
            col.Header.Caption = "VA Menge"
            col.Width = 100
            col.Header.Appearance.TextHAlign = HAlign.Right
            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
            col.CellAppearance.TextHAlign = HAlign.Right
            If Not BAR_Global.ZEBRA_EIN Then
              col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
              col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
            End If
            col.AllowRowFiltering = DefaultableBoolean.False
            col.CellAppearance.FontData.Bold = DefaultableBoolean.True
            ' VAME is the only visible column with AllowEdit and TabStop True, so Tab moves only
            ' through VAME cells; its bold text also marks it as the input column.
            col.CellActivation = Activation.AllowEdit
            col.Level = 0
            col.TabStop = True
          Case "dife"
            ' DIFE and DIFG both carry the caption Δ; only DIFG's tooltip tells them apart.
            col.Header.Caption = "Δ"
            col.Width = 60
            col.Header.Appearance.TextHAlign = HAlign.Center
            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
            col.CellAppearance.TextHAlign = HAlign.Center
            If Not BAR_Global.ZEBRA_EIN Then
              col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
              col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
            End If
            col.AllowRowFiltering = DefaultableBoolean.False
            col.Level = 0
            col.TabStop = False
          Case "dim_"
            col.Header.Caption = "ME"
            col.Width = 30
            col.Header.Appearance.TextHAlign = HAlign.Left
            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
            col.CellAppearance.TextHAlign = HAlign.Left
            If Not BAR_Global.ZEBRA_EIN Then
              col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
              col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
            End If
            ' DIM_ and PART are the only visible columns that allow row filtering.
            col.AllowRowFiltering = DefaultableBoolean.True
            col.Level = 0
            col.TabStop = False
          Case "kurz"
            col.Header.Caption = "Kurztext"
            col.Width = 130
            col.Header.Appearance.TextHAlign = HAlign.Left
            col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
            col.CellAppearance.TextHAlign = HAlign.Left
            If Not BAR_Global.ZEBRA_EIN Then
              col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
              col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
            End If
            col.AllowRowFiltering = DefaultableBoolean.False
            col.Level = 0
            col.TabStop = False
          Case "part"
            col.Header.Caption = "Art"
            col.Width = 40
            col.Header.Appearance.TextHAlign = HAlign.Center
            col.Header.ToolTipText = "Positionsart"
            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
            col.CellAppearance.TextHAlign = HAlign.Left
            If Not BAR_Global.ZEBRA_EIN Then
              col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
              col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
            End If
            col.AllowRowFiltering = DefaultableBoolean.True
            col.Level = 0
            col.TabStop = False
          Case "ep__"
            col.Header.Caption = "EP €"
            col.Width = 60
            col.Header.Appearance.TextHAlign = HAlign.Center
            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
            col.CellAppearance.TextHAlign = HAlign.Right
            If Not BAR_Global.ZEBRA_EIN Then
              col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
              col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
            End If
            col.AllowRowFiltering = DefaultableBoolean.False
            col.Level = 0
            col.TabStop = False
          Case "gplv"
            col.Header.Caption = "LV x EP €"
            col.Width = 70
            col.Header.Appearance.TextHAlign = HAlign.Center
            col.Header.ToolTipText = "LV-Menge x kalk.EP oder Festpreis"
            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
            col.CellAppearance.TextHAlign = HAlign.Right
            If Not BAR_Global.ZEBRA_EIN Then
              col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
              col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
            End If
            col.AllowRowFiltering = DefaultableBoolean.False
            col.Level = 0
            col.TabStop = False
          Case "gpva"
            col.Header.Caption = "VA x EP €"
            col.Width = 70
            col.Header.Appearance.TextHAlign = HAlign.Right
            col.Header.ToolTipText = "VA-Menge x kalk. EP oder Festpreis"
            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
            col.CellAppearance.TextHAlign = HAlign.Right
            If Not BAR_Global.ZEBRA_EIN Then
              col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
              col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
            End If
            col.AllowRowFiltering = DefaultableBoolean.False
            col.Level = 0
            col.TabStop = False
          Case "difg"
            col.Header.Caption = "Δ"
            col.Width = 60
            col.Header.Appearance.TextHAlign = HAlign.Center
            col.Header.ToolTipText = "Differenz Gesamt"
            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
            col.CellAppearance.TextHAlign = HAlign.Right
            If Not BAR_Global.ZEBRA_EIN Then
              col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
              col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
            End If
            col.AllowRowFiltering = DefaultableBoolean.False
            col.Level = 0
            col.TabStop = False
          ' Any key not listed above is hidden, so a new data column stays invisible until it gets
          ' its own Case.
          Case Else
            col.Hidden = True
        End Select
      Next

      ' Visible positions 0 to 10 follow the order of these lines, so reordering the lines
      ' reorders the columns.
      coll = 0
      ' Columns:
      e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = coll : coll += 1
      e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = coll : coll += 1  'Ins 7, 2022
      e.Layout.Bands(0).Columns("VAME").Header.VisiblePosition = coll : coll += 1
      e.Layout.Bands(0).Columns("DIFE").Header.VisiblePosition = coll : coll += 1
      e.Layout.Bands(0).Columns("DIM_").Header.VisiblePosition = coll : coll += 1
      e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = coll : coll += 1
      e.Layout.Bands(0).Columns("PART").Header.VisiblePosition = coll : coll += 1
      e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = coll : coll += 1
      e.Layout.Bands(0).Columns("GPLV").Header.VisiblePosition = coll : coll += 1
      e.Layout.Bands(0).Columns("GPVA").Header.VisiblePosition = coll : coll += 1
      e.Layout.Bands(0).Columns("DIFG").Header.VisiblePosition = coll : coll += 1

      ' Summaries appear in a footer fixed at the bottom and also in group-by row footers, even
      ' though the group-by box is hidden.
      e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.BottomFixed Or
                                             SummaryDisplayAreas.GroupByRowsFooter
      e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
      e.Layout.Override.SummaryFooterSpacingAfter = 0
      e.Layout.Override.SummaryFooterAppearance.BorderColor = BAR_Global.FARBE_WIF_V
      e.Layout.Override.SummaryFooterAppearance.BackColor = BAR_Global.FARBE_WIF_H

      Summary_CB = Nothing
      Summary_CV = Nothing
      Summary_DB = Nothing
      ' Summaries are added only when the band has none, so a repeated initialization does not
      ' stack duplicate sum rows.
      If band.Summaries.Count = 0 Then
        Summary_CB = band.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("GPLV"))
        ' Two decimals with group separators, so a GPLV total of 12345.678 is shown as 12,345.68
        ' under an English culture.
        Summary_CB.DisplayFormat = "{0:###,###,##0.00}"
        Summary_CB.Appearance.TextHAlign = HAlign.Right
        Summary_CB.Appearance.TextVAlign = VAlign.Middle
        Summary_CB.Appearance.FontData.Bold = DefaultableBoolean.False
        Summary_CB.Tag = ""
        Summary_CB.Appearance.BackColor = BAR_Global.FARBE_WIF_H
        Summary_CB.Appearance.BorderColor = BAR_Global.FARBE_WIF_V

        Summary_CB.SummaryPosition = SummaryPosition.UseSummaryPositionColumn
        ' Right, the later of the two assignments, is the position that stays in effect.
        Summary_CB.SummaryPosition = SummaryPosition.Right

        Summary_CB.Appearance.FontData.SizeInPoints = 9

        ' This is the second sum, over GPVA, styled the same way as the GPLV sum so the footer
        ' cells look alike.
        Summary_CV = band.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("GPVA"))
        Summary_CV.DisplayFormat = "{0:###,###,##0.00}"
        Summary_CV.Appearance.TextHAlign = HAlign.Right
        Summary_CV.Appearance.TextVAlign = VAlign.Middle
        Summary_CV.Appearance.FontData.Bold = DefaultableBoolean.False
        Summary_CV.Tag = ""
        Summary_CV.Appearance.BackColor = BAR_Global.FARBE_WIF_H
        Summary_CV.Appearance.BorderColor = BAR_Global.FARBE_WIF_V

        Summary_CV.SummaryPosition = SummaryPosition.UseSummaryPositionColumn
        Summary_CV.SummaryPosition = SummaryPosition.Right

        Summary_CV.Appearance.FontData.SizeInPoints = 9

        ' This is the third sum, over DIFG, which completes the footer under the three money
        ' columns.
        Summary_DB = band.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("DIFG"))
        Summary_DB.DisplayFormat = "{0:###,###,##0.00}"
        Summary_DB.Appearance.TextHAlign = HAlign.Right
        Summary_DB.Appearance.TextVAlign = VAlign.Middle
        Summary_DB.Appearance.FontData.Bold = DefaultableBoolean.False
        Summary_DB.Tag = ""
        Summary_DB.Appearance.BackColor = BAR_Global.FARBE_WIF_H
        Summary_DB.Appearance.BorderColor = BAR_Global.FARBE_WIF_V

        Summary_DB.SummaryPosition = SummaryPosition.UseSummaryPositionColumn
        Summary_DB.SummaryPosition = SummaryPosition.Right

        Summary_DB.Appearance.FontData.SizeInPoints = 9
      Else
        Summary_CB = band.Summaries.Item(0)
        Summary_CV = band.Summaries.Item(0)
        Summary_DB = band.Summaries.Item(0)
      End If

    Catch ex As Exception
      ' Fehlermeldung receives the stack trace and the exception, and the Return skips active-row
      ' colours, row tinting, layout loading and Show.
      Dim fff As New Fehlermeldung(New StackTrace(), ex, False, "")
      Return
    End Try

    ' Active-row colours are applied to every band, and only in zebra mode.
    If BAR_Global.ZEBRA_EIN Then
      Try
        Dim b As UltraGridBand
        For Each b In OZANZ.DisplayLayout.Bands

          Dim ov As UltraGridOverride
          ov = b.Override
          ov.ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
          ov.ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
          ov = Nothing
        Next
      Catch ex As Exception
        ' On failure here, the row tinting, layout loading and Show below are skipped as well.
        Dim fff As New Fehlermeldung(New StackTrace(), ex, False, "")
        Return
      End Try
    End If

    Dim xrow As UltraGridRow
    ' Each top-level row is tinted by comparing GPLV with GPVA after conversion with iBSDec: GPLV
    ' 100 and GPVA 80 gives LightPink, GPLV 80 and GPVA 100 gives LightGreen, and equal values
    ' keep the default colour.
    For Each xrow In OZANZ.Rows

      If iBSDec(xrow.Cells("GPLV").Value) > iBSDec(xrow.Cells("GPVA").Value) Then
        xrow.Appearance.BackColor = System.Drawing.Color.LightPink
      ElseIf iBSDec(xrow.Cells("GPLV").Value) < iBSDec(xrow.Cells("GPVA").Value) Then
        xrow.Appearance.BackColor = System.Drawing.Color.LightGreen
      End If

    Next

    ' The saved layout is loaded after all the settings above, so stored user settings are applied
    ' on top of them.
    If OZANZ.iBSLayoutVerwalten = True Then OZANZ.iBSLayoutLaden()

    OZANZ.Show()

  End Sub

  '========================================================================================================
  Private Sub xlsAusgabe_InitializeColumn(sender As Object, e As InitializeColumnEventArgs) _
    Handles UltraGridExcelExporter.InitializeColumn
    '========================================================================================================
    'Excel Konvertierung Format
    Try
      ' Keys are compared in upper case; LVME keeps the grid's three decimals in Excel, VAME gets
      ' two decimals, and other columns get no format from this handler.
      If e.Column.Key.ToUpper = "LVME" Then
        e.ExcelFormatStr = "###,###,##0.000"
      ElseIf e.Column.Key.ToUpper = "VAME" Then
        e.ExcelFormatStr = "###,###,##0.00"
      End If
    Catch ex As Exception
      ' An exception is reported through Fehlermeldung, and the column is then left without a
      ' format from this handler.
      Dim fff As New Fehlermeldung(New StackTrace(), ex, False, "")
    End Try

  End Sub
End Class
