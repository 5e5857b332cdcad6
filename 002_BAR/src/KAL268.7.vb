' Loads the KABKOA rows of group "A" for the current firm and project, and sets up and drives the
' EKANZ grid. In that grid the MAR checkbox marks rows for printing. The loader fills
' dtKABKOA_ALLE through daKABKOA_ALLE and stores the last row index in KABKOA_I. The grid handlers
' shape one layout band into a single group with four visible columns, flip MAR marks from the
' keyboard or the column header, and apply saved layouts and translation. The remaining handlers
' centre the form and switch hover colours and fonts.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports BAR.BAR_Global
Imports System.Drawing.Printing
Imports System.Windows.Forms.PrintDialog
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports Infragistics.Win.Provider
Imports LL = combit.Reporting
Imports BAR.BAR_Subs
Imports GL.iBS
Imports GL.iBSTranslate

Partial Public Class KAL268
  Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Hole Kalkulationen"

  ''' <summary>
  ''' Runs a positional ODBC query; ODBC binds "?" placeholders by order, not by name, so the
  ''' parameters must be added as FIRMA, PROJEKT, GRUPPE to match the WHERE clause.
  ''' </summary>
  Private Sub L_HOLE_KA_ALLE()
    Using CMD As New OdbcCommand()
      CMD.Parameters.Clear()
      Try
        CMD.Connection = cnnPGMKAIBS

        CMD.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
        CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
        CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
        CMD.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
        CMD.CommandType = CommandType.Text
        daKABKOA_ALLE.SelectCommand = CMD

        ' A new table is created on every call, so rows from an earlier load are dropped rather
        ' than merged by Fill.
        dtKABKOA_ALLE = New DataTable
        daKABKOA_ALLE.Fill(dtKABKOA_ALLE)
      Catch ex As Exception
        Dim st As New StackTrace(True)
        Dim F As New GL.Fehlermeldung(st, ex, False)
      End Try
    End Using

    ' Holds the index of the last loaded row, not the count: 5 rows give 4, and an empty result
    ' gives -1.
    KABKOA_I = dtKABKOA_ALLE.Rows.Count - 1

  End Sub
#End Region
  ''' <summary>
  ''' Space inverts the MAR mark of the active row; with no active row the key is ignored.
  ''' </summary>
  Private Sub EKANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles EKANZ.KeyDown

    Select Case e.KeyValue
      Case Keys.Space
        If EKANZ.ActiveRow Is Nothing Then Exit Sub
        If EKANZ.ActiveRow.Cells("MAR").Value = True Then
          EKANZ.ActiveRow.Cells("MAR").Value = False
        Else
          EKANZ.ActiveRow.Cells("MAR").Value = True
        End If
        ' Leaves edit mode so the toggled value is not left pending in an open checkbox editor.
        EKANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
        ' Marks the key as handled so the grid does not also process the Space press itself.
        e.Handled = True
    End Select

  End Sub


  ''' <summary>
  ''' A sort request on the MAR header inverts every top-level mark, one row at a time. With 3 of 5
  ''' rows marked, 2 end up marked afterwards. Child bands are ignored.
  ''' </summary>
  Private Sub EKANZ_BeforeSortChange(ByVal sender As Object, ByVal e As BeforeSortChangeEventArgs) Handles EKANZ.BeforeSortChange

    Try
      ' Only band 0 carries the MAR column handled here, so sort changes in deeper bands are left
      ' alone.
      If e.Band.Index > 0 Then
        Exit Sub
      End If

      Dim grid As UltraGrid = DirectCast(sender, UltraGrid)
      If e.SortedColumns(0).Key.ToUpper = "MAR" Then
        For Each row As UltraGridRow In EKANZ.Rows
          If row.Cells("MAR").Value = True Then
            row.Cells("MAR").Value = False
          Else
            row.Cells("MAR").Value = True
          End If
        Next
      End If

    Catch ex As Exception
      Dim st As New StackTrace(True)
      Dim F As New GL.Fehlermeldung(st, ex, False)
    End Try

  End Sub

  ''' <summary>
  ''' Builds the grid layout on every InitializeLayout. Defaults are set first, then any saved
  ''' layout is loaded over them, then captions are translated.
  ''' </summary>
  Private Sub EKANZ_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles EKANZ.InitializeLayout

    iBS_SetStatusText("")
    Refresh()

    ' With ZEBRA_EIN the shared colour scheme is applied. Otherwise cells get no borders and
    ' top-aligned text, and the per-column colours below take effect.
    If ZEBRA_EIN Then
      iBSuGrid_InitFarben(EKANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
    Else
      EKANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.None
      EKANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.None
      EKANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Top
    End If

    Try
      ' LevelCount 1 and a single hidden group T1 keep every column on one header row.
      With e.Layout.Bands(0)
        .LevelCount = 1

        .Groups.Clear()
        .GroupHeadersVisible = False
        .Groups.Add("T1")

        e.Layout.GroupByBox.Hidden = True
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.Override.RowSelectors = DefaultableBoolean.True

        e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
        e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default

        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
        e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

        e.Layout.Override.MaxSelectedRows = 1
        e.Layout.Override.ShowInkButton = ShowInkButton.Always

        EKANZ.DisplayLayout.SelectionOverlayBorderColor() = Color.DarkBlue
        EKANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
        EKANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

        EKANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
        EKANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


        EKANZ.DisplayLayout.Override.DefaultRowHeight = 25
      End With

      With e.Layout.Bands(0)
        ' MAR is configured in its own try with an empty catch, so a grid without that column
        ' still gets the remaining setup.
        Try
          .Columns("MAR").Style = ColumnStyle.CheckBox
          .Columns("MAR").Group = .Groups("T1")
          .Columns("MAR").Level = 0
        Catch ex As Exception

        End Try

        ' Keys are compared in lower case, so column names match whatever their case. Only mar,
        ' doz, toz and tnu stay visible; every other column is hidden and also removed from the
        ' column chooser.
        For Each column In .Columns
          column.CellActivation = Activation.AllowEdit
          column.Group = .Groups("T1")
          Select Case column.Key.ToLower
            Case "mar"
              column.Header.Caption = ""
              column.Header.Appearance.Image = My.Resources.print_16
              column.Header.Appearance.ImageHAlign = HAlign.Center
              column.Header.Appearance.BackColor = HeaderFarbe
              column.Header.ToolTipText = "Markieren | Demarkieren aller Positionen zur Druckausgabe"
              column.Header.Appearance.TextHAlign = HAlign.Center
              column.CellAppearance.FontData.Bold = DefaultableBoolean.True
              column.Width = 20
              column.CellActivation = Activation.AllowEdit
              column.CellAppearance.TextHAlign = HAlign.Left
              If ZEBRA_EIN = False Then
                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                column.CellAppearance.BackColor = TLANZ_FARBE_H
              End If
              column.AllowRowFiltering = DefaultableBoolean.False
              column.Level = 0
              column.TabStop = True
            Case "doz"
              column.Header.Caption = "OZ"
              column.Width = 80
              column.Header.Appearance.TextHAlign = HAlign.Left
              column.Header.Appearance.BackColor = HeaderFarbe
              column.CellAppearance.TextHAlign = HAlign.Left
              If ZEBRA_EIN = False Then
                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                column.CellAppearance.BackColor = TLANZ_FARBE_H
              End If
              column.AllowRowFiltering = DefaultableBoolean.True
              column.Level = 0
            Case "toz"
              column.Header.Caption = "Kurztext"
              column.Width = 200
              column.Header.Appearance.TextHAlign = HAlign.Left
              column.Header.Appearance.BackColor = HeaderFarbe
              column.CellAppearance.TextHAlign = HAlign.Left
              If ZEBRA_EIN = False Then
                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                column.CellAppearance.BackColor = TLANZ_FARBE_H
              End If
              column.AllowRowFiltering = DefaultableBoolean.True
              column.CellActivation = Activation.AllowEdit
              ' Caps typed text at 55 characters; tnu below uses the same limit.
              column.MaxLength = 55
              column.Level = 0
            Case "tnu"
              column.Header.Caption = "NU"
              column.Width = 200
              column.Header.Appearance.TextHAlign = HAlign.Left
              column.Header.Appearance.BackColor = HeaderFarbe
              column.CellAppearance.TextHAlign = HAlign.Left
              If ZEBRA_EIN = False Then
                column.CellAppearance.ForeColor = TLANZ_FARBE_V
                column.CellAppearance.BackColor = TLANZ_FARBE_H
              End If
              column.AllowRowFiltering = DefaultableBoolean.True
              column.CellActivation = Activation.AllowEdit
              column.MaxLength = 55
              column.Level = 0
            Case Else
              column.Hidden = True
              column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
          End Select
        Next
        ' Fixes the order MAR, DOZ, TOZ, TNU at positions 0 to 3. If one key is missing, the
        ' exception skips the positions after it.
        Dim VPosition As Integer = 0
        Try
          e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = VPosition
          VPosition += 1
          e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = VPosition
          VPosition += 1
          e.Layout.Bands(0).Columns("TOZ").Header.VisiblePosition = VPosition
          VPosition += 1
          e.Layout.Bands(0).Columns("TNU").Header.VisiblePosition = VPosition
          VPosition += 1
        Catch ex As Exception

        End Try
      End With
    Catch ex As Exception
      ' An error here leaves the method early, so active-row colours, saved layout loading and
      ' translation are skipped.
      Dim st As New StackTrace(True)
      Dim F As New GL.Fehlermeldung(st, ex, False)
      Exit Sub
    End Try
    ' Active-row colours are set for every band, and only in zebra mode.
    If ZEBRA_EIN Then
      Try
        For Each band As UltraGridBand In EKANZ.DisplayLayout.Bands
          With band.Override
            .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
            .ActiveRowAppearance.BackColor = AKT_ZEILE_H
          End With
        Next

      Catch ex As Exception
        Dim st As New StackTrace(True)
        Dim F As New GL.Fehlermeldung(st, ex, False)
        Exit Sub
      End Try
    End If
    ' Loaded after all defaults so that a stored user layout overrides them.
    If EKANZ.iBSLayoutVerwalten Then
      EKANZ.iBSLayoutLaden()
    End If
    iBSTranslateGrid(EKANZ)

  End Sub

#Region "Grundfunktionen"

  ''' <summary>
  ''' Centres the form only when the item is checked after the click; unchecking does nothing.
  ''' Example: a working height of 1040 and a form height of 600 give Top = 220.
  ''' </summary>
  Private Sub tsm_CENTER_Click(sender As Object, e As EventArgs) Handles tsm_CENTER.Click
    If tsm_CENTER.Checked Then
      Me.Top = (My.Computer.Screen.WorkingArea.Height - Me.Height) / 2
      Me.Left = (My.Computer.Screen.WorkingArea.Width - Me.Width) / 2
    End If
  End Sub

#End Region

#Region "Mouse Enter/Leave"

    ''' <summary>
    ''' Caches the bold hover font so the four enter handlers share one Font object instead of
    ''' creating one on each hover.
    ''' </summary>
    Private _FTAfett As Font

    Private Function FettFont() As Font
      ' Built lazily on first use, at size 8 in the FTAfx family.
      If _FTAfett Is Nothing Then _FTAfett = New Font(FTAfx, 8, FontStyle.Bold)
      Return _FTAfett
    End Function

    ''' <summary>
    ''' On enter the control gets FTAbs and the bold font, and it also takes focus. On leave it goes
    ''' back to FTAbi and FTAf0. F5, F7 and F8 repeat this pattern.
    ''' </summary>
    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
      F2.ForeColor = FTAbs
      F2.Font = FettFont()
      F2.Focus()
    End Sub

    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
      F2.ForeColor = FTAbi
      F2.Font = FTAf0
    End Sub

    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
      F5.ForeColor = FTAbs
      F5.Font = FettFont()
      F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
      F5.ForeColor = FTAbi
      F5.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
      F7.ForeColor = FTAbs
      F7.Font = FettFont()
      F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
      F7.ForeColor = FTAbi
      F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
      F8.ForeColor = FTAbs
      F8.Font = FettFont()
      F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
      F8.ForeColor = FTAbi
      F8.Font = FTAf0
    End Sub


#End Region

End Class
