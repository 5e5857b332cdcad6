' Sets up two read-only Infragistics grids on the form and fills the second one with address
' names. GWANZ shows the rows of dtKASGEW with only GNR and BEZ visible, and its GNR header shows
' the row count. BIANZ shows a table that L_HOLE_BI builds from the SUB01 to SUB10 values above
' zero in the first dtKASGEW row. For each such value, L_LESE_AD queries GLADRES over cnnPGMDBIBS
' and returns NAME1, replacing the shared dtGLADRES on every call. Both layout handlers run in the
' same order: colours, band and selection settings, per-column setup, column order, active-row
' colours, then translation. An exception in either try block is reported through Fehlermeldung
' and skips all later steps.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports combit.ListLabel27
Imports combit.ListLabel
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports CYLARIA.ENTW.iBS.iBSuGrid
Imports CYLARIA.ENTW.iBS.iBSForm
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports GL

Partial Friend Class KASGW006
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Builds the GWANZ layout. dtKASGEW must already hold the shown rows, or the count in the GNR
    ''' header will not match the grid.
    ''' </summary>
    Private Sub GWANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles GWANZ.InitializeLayout

        ' With ZEBRA_EIN, the colours come from iBSuGrid_InitFarben using the POANZ pairs.
        ' Otherwise cells and rows get solid borders and centred text, and the column cases below
        ' switch to the TLANZ colours.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(GWANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            GWANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            GWANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            GWANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle

        End If


        Try
            ' Puts every column into the single group T1 on one level, removes any group-by
            ' columns and hides group headers, so the grid appears as a flat list.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .ClearGroupByColumns()
                .GroupHeadersVisible = False

                .Groups.Add("T1")
            End With

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            ' Empty rows fill the rest of the grid. A click selects the whole row, and at most one
            ' row can be selected.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            ' Row selectors number rows by their index in the data source, not by their display
            ' position.
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.DataRowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.OnTouchDisplay

            GWANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            GWANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            GWANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            With GWANZ.DisplayLayout.Override.HotTrackCellAppearance
                .ForeColor = Color.DarkBlue
                .BackColor = Color.LightBlue
            End With


            ' Every column is made non-editable and placed in group T1. Only gnr and bez, matched
            ' in lower case, stay visible; the Case Else branch hides all others.
            Dim ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator()
            While ColumnEnumerator.MoveNext()
                With ColumnEnumerator.Current
                    .CellActivation = Activation.Disabled
                    .Group = e.Layout.Bands(0).Groups("T1")
                    Select Case .Key.ToLower
                        Case "gnr"
                            ' The header shows the row count of dtKASGEW instead of a title. For
                            ' example, 42 rows give "42", and an empty table gives "0" because the
                            ' format keeps at least one digit.
                            .Header.Caption = iBSInt(dtKASGEW.Rows.Count).ToString("#####0")
                            .Width = 50
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = HAlign.Left
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = DefaultableBoolean.False
                            ' Without zebra striping, the TLANZ colours overwrite the OZANZ
                            ' colours set just above.
                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = TLANZ_FARBE_V
                                .CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        Case "bez"
                            .Header.Caption = "Bezeichnung"
                            .Width = 190

                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = HAlign.Left
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = DefaultableBoolean.False
                            .Level = 0

                            .Level = 0
                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = TLANZ_FARBE_V
                                .CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        Case Else
                            .Hidden = True
                    End Select
                End With
            End While


            ' GNR gets visible position 0 and BEZ position 1. If either column is missing, the
            ' lookup throws and the catch skips the active-row colours and the translation.
            Dim aktSortSpalte As Integer = 0

            e.Layout.Bands(0).Columns("GNR").Header.VisiblePosition = aktSortSpalte : aktSortSpalte += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = aktSortSpalte : aktSortSpalte += 1

        Catch ex As Exception
            ' The error is reported without rethrowing, and the handler ends here, so the second
            ' try block and the translation do not run.
            Dim st As New StackTrace()
            Dim ef As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try

        Try

            ' Every band of GWANZ gets the AKT_ZEILE colours for its active row.
            With GWANZ.DisplayLayout.Bands.GetEnumerator
                While .MoveNext
                    With .Current.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V    ' Vordergrundfarbe bei aktiver Zeile 
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H    ' Hintergrundfarbe bei aktiver Zeile 
                    End With
                End While
            End With

        Catch ex As Exception
            Dim ef As New Fehlermeldung(New StackTrace(), ex, False)
            Exit Sub
        End Try

        ' Reached only when both try blocks finished without error.
        iBSTranslate.iBSTranslateGrid(GWANZ)


    End Sub
    ''' <summary>
    ''' Builds the BIANZ table from the first row of dtKASGEW, which must exist, or Rows(0) throws.
    ''' Each SUB01 to SUB10 field whose iBSInt value is above zero becomes one row, with the value
    ''' as BNR and the looked-up NAME1 as BEZ, kept in field order. For example, SUB01 = 12, SUB02 =
    ''' 0 and SUB03 = 7 give two rows: 12, then 7.
    ''' </summary>
    Private Sub L_HOLE_BI()

        ' One variable serves every lookup. L_LESE_AD clears it first, so a failed lookup yields
        ' an empty name rather than the previous name.
        Dim kase_name As String = ""
        Dim dtBI As New DataTable
        dtBI.Columns.Add("BNR", GetType(String))
        dtBI.Columns.Add("BEZ", GetType(String))
        If iBSInt(dtKASGEW.Rows(0).Item("SUB01")) > 0 Then
            Call L_LESE_AD(iBSInt(dtKASGEW.Rows(0).Item("SUB01")), kase_name)

            ' The raw field value, not its iBSInt result, goes into the string column BNR. The row
            ' is added even when no address was found, since DollarStatus is not checked here.
            dtBI.Rows.Add(dtKASGEW.Rows(0).Item("SUB01"), kase_name)

        End If
        If iBSInt(dtKASGEW.Rows(0).Item("SUB02")) > 0 Then
            Call L_LESE_AD(iBSInt(dtKASGEW.Rows(0).Item("SUB02")), kase_name)

            dtBI.Rows.Add(dtKASGEW.Rows(0).Item("SUB02"), kase_name)

        End If
        If iBSInt(dtKASGEW.Rows(0).Item("SUB03")) > 0 Then
            Call L_LESE_AD(iBSInt(dtKASGEW.Rows(0).Item("SUB03")), kase_name)

            dtBI.Rows.Add(dtKASGEW.Rows(0).Item("SUB03"), kase_name)

        End If
        If iBSInt(dtKASGEW.Rows(0).Item("SUB04")) > 0 Then
            Call L_LESE_AD(iBSInt(dtKASGEW.Rows(0).Item("SUB04")), kase_name)

            dtBI.Rows.Add(dtKASGEW.Rows(0).Item("SUB04"), kase_name)

        End If
        If iBSInt(dtKASGEW.Rows(0).Item("SUB05")) > 0 Then
            Call L_LESE_AD(iBSInt(dtKASGEW.Rows(0).Item("SUB05")), kase_name)

            dtBI.Rows.Add(dtKASGEW.Rows(0).Item("SUB05"), kase_name)

        End If
        If iBSInt(dtKASGEW.Rows(0).Item("SUB06")) > 0 Then
            Call L_LESE_AD(iBSInt(dtKASGEW.Rows(0).Item("SUB06")), kase_name)

            dtBI.Rows.Add(dtKASGEW.Rows(0).Item("SUB06"), kase_name)

        End If
        If iBSInt(dtKASGEW.Rows(0).Item("SUB07")) > 0 Then
            Call L_LESE_AD(iBSInt(dtKASGEW.Rows(0).Item("SUB07")), kase_name)

            dtBI.Rows.Add(dtKASGEW.Rows(0).Item("SUB07"), kase_name)

        End If
        If iBSInt(dtKASGEW.Rows(0).Item("SUB08")) > 0 Then
            Call L_LESE_AD(iBSInt(dtKASGEW.Rows(0).Item("SUB08")), kase_name)

            dtBI.Rows.Add(dtKASGEW.Rows(0).Item("SUB08"), kase_name)

        End If
        If iBSInt(dtKASGEW.Rows(0).Item("SUB09")) > 0 Then
            Call L_LESE_AD(iBSInt(dtKASGEW.Rows(0).Item("SUB09")), kase_name)

            dtBI.Rows.Add(dtKASGEW.Rows(0).Item("SUB09"), kase_name)

        End If
        If iBSInt(dtKASGEW.Rows(0).Item("SUB10")) > 0 Then
            Call L_LESE_AD(iBSInt(dtKASGEW.Rows(0).Item("SUB10")), kase_name)

            dtBI.Rows.Add(dtKASGEW.Rows(0).Item("SUB10"), kase_name)

        End If
        ' BIANZ_InitializeLayout expects exactly the column keys BNR and BEZ defined above.
        BIANZ.DataSource = dtBI
        BIANZ.Show()

    End Sub
    ''' <summary>
    ''' Looks up the GLADRES row whose IDENT equals _ident and returns its trimmed NAME1 through
    ''' _name. The result goes into the shared dtGLADRES, which is replaced by a new table on each
    ''' call. daGLADRES keeps this command as its select command.
    ''' </summary>
    Private Sub L_LESE_AD(_ident As Integer, ByRef _name As String)


        ' Cleared first, so every early exit returns an empty name.
        _name = ""
        Using cmd As New Odbc.OdbcCommand
            Try
                With cmd
                    .Parameters.Clear()
                    .Connection = cnnPGMDBIBS
                    ' ODBC binds ? placeholders by position, so the order in which parameters are
                    ' added matters; the name "IDENT" plays no part in binding.
                    .CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                    .Parameters.Add("IDENT", OdbcType.Int).Value = _ident
                    .CommandType = CommandType.Text
                    daGLADRES.SelectCommand = cmd
                    dtGLADRES = New DataTable
                    daGLADRES.Fill(dtGLADRES)

                    ' No match sets DollarStatus to -1 and leaves _name empty. The Using block
                    ' still disposes the command on Exit Sub.
                    If dtGLADRES.Rows.Count = 0 Then
                        DollarStatus = -1
                        Exit Sub
                    End If

                End With
            Catch ex As Exception
                ' Query errors are reported without rethrowing, and _name stays empty.
                Dim ef As New Fehlermeldung(New StackTrace(), ex, False)
                Exit Sub
            End Try
        End Using


        ' If several rows share the IDENT, only the first one filled is read.
        _name = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim


    End Sub
    ''' <summary>
    ''' Follows the same layout steps as GWANZ_InitializeLayout, for the BNR and BEZ columns of the
    ''' table from L_HOLE_BI. Here the first header is the fixed caption "Nummer" rather than a row
    ''' count.
    ''' </summary>
    Private Sub BIANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BIANZ.InitializeLayout

        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(BIANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            BIANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            BIANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            BIANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle

        End If


        Try
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .ClearGroupByColumns()
                .GroupHeadersVisible = False

                .Groups.Add("T1")
            End With

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.DataRowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.OnTouchDisplay

            BIANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            BIANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            BIANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            With BIANZ.DisplayLayout.Override.HotTrackCellAppearance
                .ForeColor = Color.DarkBlue
                .BackColor = Color.LightBlue
            End With


            Dim ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator()
            While ColumnEnumerator.MoveNext()
                With ColumnEnumerator.Current
                    .CellActivation = Activation.Disabled
                    .Group = e.Layout.Bands(0).Groups("T1")
                    Select Case .Key.ToLower
                        Case "bnr"
                            .Header.Caption = "Nummer"
                            .Width = 50
                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = HAlign.Left
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = DefaultableBoolean.False
                            ' As in GWANZ, the TLANZ colours replace the OZANZ colours when zebra
                            ' striping is off.
                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = TLANZ_FARBE_V
                                .CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        Case "bez"
                            .Header.Caption = "Bezeichnung"
                            .Width = 190

                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = HAlign.Left
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = DefaultableBoolean.False
                            .Level = 0

                            .Level = 0
                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = TLANZ_FARBE_V
                                .CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        ' Any column other than bnr and bez is hidden.
                        Case Else
                            .Hidden = True
                    End Select
                End With
            End While


            Dim aktSortSpalte As Integer = 0

            ' BNR comes first and BEZ second. A missing column throws, and the catch skips the
            ' active-row colours and the translation.
            e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = aktSortSpalte : aktSortSpalte += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = aktSortSpalte : aktSortSpalte += 1

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ef As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try

        Try

            ' Each band of BIANZ gets the AKT_ZEILE active-row colours, as in GWANZ.
            With BIANZ.DisplayLayout.Bands.GetEnumerator
                While .MoveNext
                    With .Current.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V    ' Vordergrundfarbe bei aktiver Zeile 
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H    ' Hintergrundfarbe bei aktiver Zeile 
                    End With
                End While
            End With

        Catch ex As Exception
            Dim ef As New Fehlermeldung(New StackTrace(), ex, False)
            Exit Sub
        End Try

        ' Reached only when neither try block failed.
        iBSTranslate.iBSTranslateGrid(BIANZ)


    End Sub

End Class
