' Drives a position search on this form. Typing in the SUPOS combo box filters dvPOS through
' SUCHEN, and the matches appear in the FIANZ grid, which takes the place of the OZANZ grid while
' the search is open. Enter, Tab or a click in FIANZ picks a match: the search controls are
' hidden, OZANZ is shown again, and the chosen OZ_ value goes into OZAktuell. Then every OZANZ row
' loses its selection, L_HOLE_OZ is called row by row until it returns True, and L_ANZ_OZ shows
' the position. Escape and F7 close the search without picking, and FIANZ_InitializeLayout formats
' the result grid.
Imports iB = InfoBaseGlobal.Text
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABPO113
  Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " OZANZ (mit Kombobox Suche) "

  ''' <summary>
  ''' Enter and Tab confirm the search. Escape and F7 cancel it. The navigation keys listed without
  ''' code (Delete, arrows, Page Down, Home) leave teste False, so nothing further happens for them.
  ''' Any exception raised inside is swallowed.
  ''' </summary>
  Private Sub SUPOS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SUPOS.KeyDown
    Dim teste As Boolean = False
    Try
      Select Case e.KeyValue
        Case 46 'Entf
        Case 40 'Pfeiltasten Down
        Case 39 'Pfeiltasten Right
        Case 37 'Pfeiltasten Left
        Case 34 'Page Down
        Case 36 'Pos1
        Case Keys.Enter
          teste = True
        Case Keys.Tab
          teste = True
        ' Cancelling restores the normal view: the search box is hidden and emptied, OZANZ is
        ' shown and the result grid FIANZ is hidden.
        Case 118 'SUCHEN (F7)
          SUPOS.Visible = False
          SUPOS.Value = ""
          OZANZ.Show()
          FIANZ.Hide()
          Exit Sub
        Case 27 'ESCAPE
          SUPOS.Visible = False
          SUPOS.Value = ""
          OZANZ.Show()
          FIANZ.Hide()
          Exit Sub
      End Select


      ' With exactly one match the choice is taken at once; with several, focus moves to the
      ' result list so the user can choose with the arrow keys.
      If teste Then
        'wenn nur 1 Datensatz gefunden
        If dvPOS.Count = 1 Then

          '25.09.08
          'auf FIANZ übertragen und restlichen Vorgang abbrechen

          SUPOS.Visible = False
          SUPOS.Value = ""
          OZANZ.Show()
          FIANZ.Hide()
          Try
            ' FIANZ has just been hidden, but its rows remain, so the single match is read from
            ' row 0. If reading OZ_ fails, the method leaves with the normal view already restored
            ' and no position loaded.
            OZAktuell = iBSStr(FIANZ.Rows(0).Cells.Item("OZ_").Value)
          Catch ex As Exception
            Exit Sub
          End Try

          ' Clears activation and selection on every OZANZ row before L_HOLE_OZ runs, so no
          ' earlier selection remains; the following loop stops at the first row for which
          ' L_HOLE_OZ returns True.
          For Each row As UltraGridRow In OZANZ.Rows
            row.Activated = False
            row.Selected = False
          Next
          For Each row As UltraGridRow In OZANZ.Rows
            If L_HOLE_OZ(row) Then Exit For
          Next
          ' L_ANZ_OZ displays the position now held in OZAktuell.
          L_ANZ_OZ(OZAktuell)

          '25.09.08 ENDE
          Exit Sub
        End If

        'CELLS füllen
        If SUPOS.TextLength > 0 Then
          ' Every result row is first activated and selected, then after a pause all are cleared
          ' again and only the first row is activated, so arrow-key navigation starts at the top
          ' match.
          FIANZ.Focus()
          For Each row As UltraGridRow In FIANZ.Rows
            row.Activated = True
            row.Selected = True
          Next
          ' Blocks the UI thread for 100 ms between the two passes over the rows.
          Threading.Thread.Sleep(100)
          For Each row As UltraGridRow In FIANZ.Rows
            row.Activated = False
            row.Selected = False
          Next
          ' With no result rows nothing is activated, and FIANZ_KeyDown then leaves at its
          ' ActiveRow check.
          If FIANZ.Rows.Count > 0 Then
            FIANZ.Rows(0).Activated = True
            FIANZ.Rows(0).Selected = True
          End If
          Me.iBS_SetStatusText("Mit den Pfeiltasten die gewünschte Position wählen, dann mit 'Enter' anzeigen. Mit 'ESC' oder 'F7'  abbrechen.")
          Refresh()

        End If


      End If

    Catch ex As Exception

    End Try


  End Sub
  '***********************************************************************************************************
  Private Sub SUPOS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUPOS.TextChanged
    ' Re-runs the search on every text change. A leading "#" is stripped and switches the third
    ' argument of SUCHEN to True: "#12" searches s = "12" with Teste = True, while "12" searches
    ' with Teste = False. Blank text or a lone "#" leaves the current results unchanged.
    Dim s As String = iBSStr(SUPOS.Text).Trim
    Dim Teste As Boolean = True

    If s = "" Then Exit Sub
    If s.Substring(0, 1) = "#" Then
      Dim n As Integer = s.Length
      If n = 1 Then Exit Sub
      Teste = True
      s = s.Substring(1, n - 1)
    Else
      Teste = False
    End If
    ' SUCHEN works on dvPOS; binding it to FIANZ again shows the new result set.
    SUCHEN(dvPOS, s, Teste)
    FIANZ.DataSource = dvPOS
  End Sub
  '***********************************************************************************************************
  Private Sub SUPOS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUPOS.Leave
    ' On leaving, the entered text is remembered in the combo box list unless StartMerker is set.
    ' Each item is compared with an exact, case-sensitive string match, so the same text is added
    ' only once.
    If StartMerker Then Exit Sub

    Dim t As String = SUPOS.Value
    Dim f As Boolean = False
    Dim n As Integer = SUPOS.Items.Count - 1
    For i As Integer = 0 To n
      If CType(SUPOS.Items.All, Object())(i).ToString = t Then
        f = True
        Exit For
      End If
    Next
    If f = False Then SUPOS.Items.Add(t)
  End Sub

#End Region

#Region " FANZ (suchergebnisse anzeigen) "
  '***********************************************************************************************************
  Private Sub FIANZ_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FIANZ.Click
    ' A click picks a result only while the search box is visible, StartMerker is off and a row is
    ' active. It runs the same transfer as a single match in SUPOS_KeyDown, but reads OZ_ from the
    ' active row instead of row 0.
    If StartMerker Or Not SUPOS.Visible Then Exit Sub
    If FIANZ.ActiveRow Is Nothing Then Exit Sub
    SUPOS.Visible = False
    SUPOS.Value = ""
    OZANZ.Show()
    FIANZ.Hide()
    Try
      OZAktuell = iBSStr(FIANZ.ActiveRow.Cells.Item("OZ_").Value)
    Catch ex As Exception
      Exit Sub
    End Try

    For Each row As UltraGridRow In OZANZ.Rows
      row.Activated = False
      row.Selected = False
    Next
    For Each row As UltraGridRow In OZANZ.Rows
      If L_HOLE_OZ(row) Then Exit For
    Next
    L_ANZ_OZ(OZAktuell)
  End Sub
  '***********************************************************************************************************
  Private Sub FIANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FIANZ.KeyDown
    ' Keys in the result grid are ignored unless the search box is visible. Enter or Tab confirm
    ' the active row, Escape and F7 cancel, and the navigation keys, F6 and all other keys fall
    ' through and leave at the OK check.
    If Not SUPOS.Visible Then Exit Sub
    Dim OK As Boolean = False
    Select Case e.KeyValue
      Case 46 'Entf
      Case 40 'Pfeiltasten Down
      Case 39 'Pfeiltasten Right
      Case 37 'Pfeiltasten Left
      Case 34 'Page Down
      Case 36 'Pos1
      Case Keys.Enter
        OK = True
      Case Keys.Tab
        OK = True
      Case 27 'ESCAPE
        SUPOS.Visible = False
        SUPOS.Value = ""
        OZANZ.Show()
        FIANZ.Hide()
        Exit Sub
      Case 118 'SUCHEN (F7)
        SUPOS.Visible = False
        SUPOS.Value = ""
        OZANZ.Show()
        FIANZ.Hide()
        Exit Sub
      Case 117 'F6
    End Select
    ' Without an active row even Enter or Tab does nothing, and the search stays open.
    If FIANZ.ActiveRow Is Nothing Then Exit Sub
    If Not OK Then Exit Sub

    SUPOS.Visible = False
    SUPOS.Value = ""
    OZANZ.Show()
    FIANZ.Hide()
    ' Same transfer as FIANZ_Click: OZAktuell is taken from the active row, the OZANZ selection is
    ' cleared, L_HOLE_OZ is tried row by row and L_ANZ_OZ shows the position.
    Try
      OZAktuell = iBSStr(FIANZ.ActiveRow.Cells.Item("OZ_").Value)
    Catch ex As Exception
      Exit Sub
    End Try

    For Each row As UltraGridRow In OZANZ.Rows
      row.Activated = False
      row.Selected = False
    Next
    For Each row As UltraGridRow In OZANZ.Rows
      If L_HOLE_OZ(row) Then Exit For
    Next
    L_ANZ_OZ(OZAktuell)


  End Sub
  '***********************************************************************************************************
  Private Sub FIANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FIANZ.InitializeLayout
    'Layout-Einstellungen:

    Try

      ' All settings sit in one Try whose errors are swallowed, so a failure part way leaves the
      ' later settings unapplied; the layout load and translation after the Try still run.
      Dim cB As iBSuGrid = Nothing
      cB = CType(sender, iBSuGrid)

      Dim band As UltraGridBand = cB.DisplayLayout.Bands(0)
      band.ColHeadersVisible = True
      band.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
      band.Header.Appearance.FontData.Underline = DefaultableBoolean.True

      band.Layout.Appearance.ForeColor = TLANZ_FARBE_V
      band.Layout.Appearance.BackColor = TLANZ_FARBE_H

      ' The single group "T1" is rebuilt so the visible columns can be placed in it below; its
      ' header is hidden, so only column headers show.
      band.Groups.Clear()
      band.Groups.Add("T1")

      band.GroupHeaderLines = 1
      band.GroupHeadersVisible = False

      e.Layout.EmptyRowSettings.ShowEmptyRows = False
      e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
      e.Layout.UseFixedHeaders = False
      e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
      e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
      e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button


      e.Layout.Override.CellAppearance.BorderColor = Color.Silver
      e.Layout.Override.RowAppearance.BorderColor = Color.Silver

      e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
      e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
      e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
      e.Layout.Override.CellClickAction = CellClickAction.RowSelect
      e.Layout.Override.RowSelectors = DefaultableBoolean.False
      e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None

      e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
      e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
      e.Layout.Override.SelectTypeCell = SelectType.Single
      e.Layout.Override.SelectTypeCol = SelectType.None
      e.Layout.Override.SelectTypeRow = SelectType.Single
      e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
      e.Layout.GroupByBox.Hidden = True
      ' These assignments replace the Silver border colours set above with TLANZ_FARBE_H.
      e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
      e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H
      e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
      e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid

      e.Layout.Override.MaxSelectedRows = 0
      e.Layout.Bands(0).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.OncePerGroupedRowIsland


      e.Layout.EmptyRowSettings.ShowEmptyRows = False '01.10.2007

      FIANZ.AllowDrop = False

      '19.12.07
      FIANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
      FIANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


      ' Every column becomes read-only. DOZ, TEX, MEN and ME_ get captions, widths, alignment and
      ' header colour and join group T1; OZ is hidden; columns with other keys keep only the
      ' read-only setting. With zebra striping off, each visible column gets the fixed TLANZ
      ' colours.
      For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns

        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        For i As Integer = 0 To dtPOS.Columns.Count

          Select Case col.Key.ToLower
            Case "doz"
              col.Header.Caption = "OZ"
              col.Width = 100
              col.CellAppearance.TextHAlign = HAlign.Left
              col.Header.Appearance.TextHAlign = HAlign.Left
              col.Header.Appearance.BackColor = HeaderFarbe
              col.CellActivation = Activation.NoEdit
              col.CellClickAction = CellClickAction.RowSelect
              If ZEBRA_EIN = False Then
                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                col.CellAppearance.BackColor = TLANZ_FARBE_H
              End If
              col.AllowRowFiltering = DefaultableBoolean.False
              col.Group = band.Groups("T1")
            Case "tex"

              col.Header.Caption = "Kurztext"
              col.Width = 200
              col.CellAppearance.TextHAlign = HAlign.Left
              col.Header.Appearance.TextHAlign = HAlign.Left
              col.Header.Appearance.BackColor = HeaderFarbe
              col.CellActivation = Activation.NoEdit
              col.CellClickAction = CellClickAction.RowSelect
              If ZEBRA_EIN = False Then
                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                col.CellAppearance.BackColor = TLANZ_FARBE_H
              End If
              col.AllowRowFiltering = DefaultableBoolean.False
              col.Group = band.Groups("T1")
            Case "men"
              col.Header.Caption = "LV Menge"
              col.Width = 100
              col.CellAppearance.TextHAlign = HAlign.Left
              col.Header.Appearance.TextHAlign = HAlign.Center
              col.Header.Appearance.BackColor = HeaderFarbe
              col.CellActivation = Activation.NoEdit
              col.CellClickAction = CellClickAction.RowSelect
              If ZEBRA_EIN = False Then
                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                col.CellAppearance.BackColor = TLANZ_FARBE_H
              End If
              col.AllowRowFiltering = DefaultableBoolean.False
              col.Group = band.Groups("T1")

            Case "me_"
              col.Header.Caption = "ME"
              col.Width = 40
              col.CellAppearance.TextHAlign = HAlign.Left
              col.Header.Appearance.TextHAlign = HAlign.Center
              col.Header.Appearance.BackColor = HeaderFarbe

              col.CellActivation = Activation.NoEdit
              col.CellClickAction = CellClickAction.RowSelect
              If ZEBRA_EIN = False Then
                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                col.CellAppearance.BackColor = TLANZ_FARBE_H
              End If
              col.AllowRowFiltering = DefaultableBoolean.False

              col.Group = band.Groups("T1")


            Case "oz"
              col.Hidden = True


          End Select
        Next

      Next

      ' Fixes the display order DOZ, TEX, MEN, ME_ at visible positions 0, 1, 2 and 3.
      Dim i1 As Integer = 0

      band.Columns("DOZ").Header.VisiblePosition = i1
      i1 += 1
      band.Columns("TEX").Header.VisiblePosition = i1
      i1 += 1
      band.Columns("MEN").Header.VisiblePosition = i1
      i1 += 1
      band.Columns("ME_").Header.VisiblePosition = i1
      i1 += 1

      ' With zebra striping on, iBSuGrid_InitFarben colours the grid from the POANZ colour pairs;
      ' otherwise solid cell and row borders are set.
      If ZEBRA_EIN Then
        iBSuGrid_InitFarben(cB, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
      Else
        cB.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        cB.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        cB.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

      End If

    Catch ex As Exception

    End Try
    ' Runs outside the Try. If layout management is on, a stored user layout is applied over the
    ' settings above, and then the grid texts are translated.
    If FIANZ.iBSLayoutVerwalten Then FIANZ.iBSLayoutLaden()
    iBSTranslateGrid(FIANZ)

  End Sub

#End Region

End Class
