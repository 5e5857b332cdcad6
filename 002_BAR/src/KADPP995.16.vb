' Configures the SQLANZ grid each time its layout initializes: it picks zebra colours or dotted
' cell borders from BAR_Global flags, folds the first band into one group with hidden group
' headers, and leaves only the "text" column visible, with filtering and single-row selection. It
' then applies active-row colours in zebra mode, loads a stored layout if layout handling is on,
' shows the grid and translates it. Any exception in the layout steps is reported through
' GL.Fehlermeldung and ends the handler early, so the later steps are skipped.
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Math


Partial Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub SQLANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles SQLANZ.InitializeLayout
        ' In zebra mode the row colours come from the shared helper. Otherwise only borders and
        ' vertical alignment are set here, and the text column gets its own colours further down.
        If BAR_Global.ZEBRA_EIN Then
            BAR_Subs.iBSuGrid_InitFarben(SQLANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
        Else
            SQLANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
            SQLANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
            SQLANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        'spalten 
        Try
            ' Only band 0 is configured. Every column goes into the single group T1 on one level,
            ' and group headers are hidden, so the grid looks like a plain column list.
            Dim _SpaltenBand As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            _SpaltenBand.LevelCount = 1
            _SpaltenBand.Groups.Clear()
            _SpaltenBand.GroupHeadersVisible = False
            _SpaltenBand.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowNumber
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' Clicking any cell selects the whole row, and at most one row can be selected at a
            ' time.
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never
            SQLANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            SQLANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness 'sonst altes design
#Disable Warning BC42104 ' Variable "SystemColors" wird verwendet, bevor ihr ein Wert zugewiesen wurde. Ein Nulleverweisfehler kann zur Folge haben.
            SQLANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
#Enable Warning BC42104 ' Variable "SystemColors" wird verwendet, bevor ihr ein Wert zugewiesen wurde. Ein Nulleverweisfehler kann zur Folge haben.
            SQLANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            SQLANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            SQLANZ.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
            ' The global setting chooses between a filter row whose operator defaults to Contains
            ' and the grid's default filter UI.
            If GL.iBSVariable.GLDLLVar.SuchzeileInGrid Then
                SQLANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                SQLANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Contains  'contains schaut noch komisch aus, Beginnt mit wäre schöner
            Else
                SQLANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                SQLANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Default
            End If

            'Spalten formatieren
            Dim DiSpalte As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each DiSpalte In _SpaltenBand.Columns
                With DiSpalte
                    ' Cells are disabled for every column, so the grid only displays data. Columns
                    ' other than "text" (compared in lower case) are hidden and cannot be brought
                    ' back through the column chooser.
                    .CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    .Group = _SpaltenBand.Groups.Item("T1")
                    Select Case DiSpalte.Key.ToLower
                        Case "text"
                            .Header.Caption = "Text"
                            .Width = 200
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            If Not BAR_Global.ZEBRA_EIN Then
                                .CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                .CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            .Level = 0

                        Case Else
                            .Hidden = True
                            .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                End With
            Next

            Dim i As Integer = 0 'Spalten positionieren
            ' The counter hands out visible positions in order. With only the TEXT column placed,
            ' it goes from 0 to 1.
            e.Layout.Bands(0).Columns("TEXT").Header.VisiblePosition = i : i = i + 1

        Catch ex As Exception
            ' Reports the exception with the current stack trace and leaves the handler, so
            ' active-row colours, layout loading, Show and translation do not happen for this
            ' layout.
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' Active-row colours are set on every band, but only in zebra mode.
        If BAR_Global.ZEBRA_EIN Then
            Try
                'ActiveRow Color
                Dim _band As Infragistics.Win.UltraWinGrid.UltraGridBand
                For Each _band In SQLANZ.DisplayLayout.Bands
                    With _band.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' The stored layout is loaded after all the defaults above, so it is applied to the
        ' already configured grid.
        If SQLANZ.iBSLayoutVerwalten Then
            SQLANZ.iBSLayoutLaden()
        End If
        iBS_SetStatusText("")
        Me.Refresh()
        SQLANZ.Show()
        ' Translation runs last, after the "Text" caption has been set.
        GL.iBSTranslate.iBSTranslateGrid(SQLANZ)

    End Sub

End Class
