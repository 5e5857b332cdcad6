' Sets up two Infragistics grids on the form and moves cost-centre numbers between them and the
' input fields. The FSANZ layout handler shows four columns in one read-only, single-selection
' group and hides every other column. L_HOLE_KS reads cost centres for the current FIRMA over ODBC
' into dtBBKSTK, adds derived columns, binds a DataView of them to KSANZ and enables KOST and
' B_KOST only when rows exist. The KSANZ key and click handlers copy the chosen KNR into KOST or
' into RDANZ's KST cell, depending on ebene. All three KSANZ handlers do nothing while StartMerker
' is True.
Option Explicit On

Imports GL.GLModule
Imports GL.iBSVariable
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Resources

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm



    Private Sub FSANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FSANZ.InitializeLayout

        ' With ZEBRA_EIN on, the shared colour helper styles the grid and the per-column colours
        ' below are skipped; with it off, plain solid borders are set here and each shown column
        ' gets OZANZ_FARBE_V/H.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(FSANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            FSANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            FSANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            FSANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Dim bndKONKO As UltraGridBand
        Try

            ' Only band 0 is laid out, and every column is put into the single group T1 with
            ' LevelCount 1 and hidden group headers, so each record shows as one row.
            bndKONKO = e.Layout.Bands(0)
            bndKONKO.LevelCount = 1
            bndKONKO.Groups.Clear()
            bndKONKO.GroupHeadersVisible = False
            bndKONKO.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32

            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' A limit of one selected row together with the RowSelect click action means a click
            ' always selects exactly one whole row.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable


            e.Layout.Override.CellClickAction = CellClickAction.RowSelect

            FSANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            Me.FSANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            FSANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            FSANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            FSANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            FSANZ.DisplayLayout.Override.DefaultRowHeight = fsanz_zh

            ' When GLDLLVar.SuchzeileInGrid is set, a filter row is shown above the data and new
            ' filter conditions default to StartsWith.
            If GLDLLVar.SuchzeileInGrid Then
                FSANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                FSANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.StartsWith
            Else
                FSANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                FSANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Default
            End If

            ' Every column becomes read-only and joins T1. The four known keys are matched
            ' case-insensitively through ToLower, so KTO and kto both hit the same case.
            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In bndKONKO.Columns


                column.CellActivation = Activation.NoEdit


                column.Group = bndKONKO.Groups("T1")


                Select Case column.Key.ToLower
                    Case "kto"
                        column.Header.Caption = "Konto"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe

                        column.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then

                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H

                        End If

                        column.AllowRowFiltering = DefaultableBoolean.True
                        column.Level = 0

                    Case "bez"
                        column.Header.Caption = "Name"
                        column.Width = 200
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe

                        column.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then

                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        column.AllowRowFiltering = DefaultableBoolean.True
                        column.Level = 0

                    Case "sl_ust"
                        column.Header.Caption = "UST"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe

                        column.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then

                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        column.AllowRowFiltering = DefaultableBoolean.True
                        column.Level = 0

                    Case "num1"
                        column.Header.Caption = "ErKo"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe

                        column.CellAppearance.TextHAlign = HAlign.Left

                        If ZEBRA_EIN = False Then

                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        column.AllowRowFiltering = DefaultableBoolean.True
                        column.Level = 0

                    ' Any column the data source brings beyond these four is hidden and removed
                    ' from the column chooser, so users cannot show it again.
                    Case Else

                        column.Hidden = True
                        column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select

            Next

            ' Fixes the left-to-right order as KTO 0, BEZ 1, SL_UST 2, NUM1 3, regardless of the
            ' column order in the source.
            Dim i As Integer = 0
            e.Layout.Bands(0).Columns("KTO").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(0).Columns("SL_UST").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(0).Columns("NUM1").Header.VisiblePosition = i
            i = i + 1

        Catch ex As Exception
            ' Any exception in the layout block is reported through GL.Fehlermeldung and the
            ' handler returns, so the active-row colours, saved layout and translation below do
            ' not run.
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex, False)
            Exit Sub

        End Try

        ' Active-row colours are set on every band, but only in zebra mode.
        If ZEBRA_EIN = True Then
            Try
                Dim band As UltraGridBand
                For Each band In Me.FSANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim fm As New GL.Fehlermeldung(st, ex, False)
                Exit Sub

            End Try

        End If

        ' A saved user layout is loaded after all defaults above, so it overrides them.
        ' Translating the headers comes last, so it applies to whatever captions are in place at
        ' that point.
        If FSANZ.iBSLayoutVerwalten Then
            FSANZ.iBSLayoutLaden()
        End If
        Call GL.iBSTranslate.iBSTranslateGrid(FSANZ)
    End Sub

    ''' <summary>
    ''' Loading the cost centres clears KSANZ's binding first, so the grid is not bound to dtBBKSTK
    ''' while that table is replaced.
    ''' </summary>
    Private Sub L_HOLE_KS()
        Me.iBS_SetStatusText("Einlesen Kostenstellen...")

        Me.Refresh()
        Cursor.Current = Cursors.WaitCursor
        KSANZ.DataSource = Nothing


        KSANZ.Hide()

        Dim com As New OdbcCommand
        com.Parameters.Clear()
        com.Connection = Me.cnnPGMDBIBS


        Try
            com.Connection = Me.cnnPGMDBIBS
            com.CommandText = "SELECT * FROM" _
                & " BBKSTK WHERE FIRMA = ? AND KST >= ? ORDER BY KST"
            com.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = Me.AppVar.FIRMA

            ' When the customer short code contains the literal checked here (compared after
            ' ToUpper), only cost centres from 1000 upward are read; otherwise the bound is 0. For
            ' example, KST 500 is dropped for that customer.
            If GLDLLVar.KundenKuerzel.ToUpper().IndexOf("TELVOMEX") >= 0 Then
                com.Parameters.Add("KST", System.Data.Odbc.OdbcType.Int).Value = 1000
            Else
                com.Parameters.Add("KST", System.Data.Odbc.OdbcType.Int).Value = 0
            End If

            com.CommandType = CommandType.Text

            Me.daBBKSTK.SelectCommand = com
            ' A fresh table on every call means the KNR, BEZ and ALL columns added below never
            ' meet copies left from an earlier load.
            Me.dtBBKSTK = New DataTable
            Me.dtBBKSTK.Clear()
            Me.daBBKSTK.Fill(Me.dtBBKSTK)

            ' An empty result disables both cost-centre inputs and leaves the method before any
            ' binding happens.
            If Me.dtBBKSTK.Rows.Count = 0 Then
                KOST.Enabled = False
                B_KOST.Enabled = False
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex, False)
            Exit Sub

        Finally
            ' The Finally block disposes the command on every path, including the early Exit Sub
            ' calls.
            If Not com Is Nothing Then
                com.Dispose()
            End If
        End Try

        ' The derived columns are added after Fill because the query does not return them.
        dtBBKSTK.Columns.Add("KNR", GetType(String))
        dtBBKSTK.Columns.Add("BEZ", GetType(String))
        dtBBKSTK.Columns.Add("ALL", GetType(String))

        ' The progress bar is sized to the row count, stepped once per row and switched off in the
        ' Finally block even if a row fails.
        Me.L_PB_ANZ("EIN", dtBBKSTK.Rows.Count)
        Try
            For i As Integer = 0 To Me.dtBBKSTK.Rows.Count - 1

                Me.UPB.PerformStep()

                With dtBBKSTK.Rows(i)

                    ' KNR holds KST converted by iBSInt, and BEZ holds TEXT3 trimmed. ALL joins
                    ' KNR with the untrimmed TEXT3. For example, KST 1200 with TEXT3 "Lager "
                    ' gives "1200Lager ".
                    .Item("KNR") = iBSInt(dtBBKSTK.Rows(i).Item("KST"))
                    .Item("BEZ") = iBSStr(dtBBKSTK.Rows(i).Item("TEXT3")).Trim()

                    .Item("ALL") = .Item("KNR") & .Item("TEXT3")

                End With

            Next

            ' The view starts with an empty RowFilter, so all loaded rows are shown.
            Me.dvBBKSTK = New DataView(Me.dtBBKSTK)
            Me.dvBBKSTK.RowFilter = ""
            KSANZ.DataSource = dvBBKSTK
            Me.KOST.Enabled = True
            Me.B_KOST.Enabled = True

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex, False)
            Exit Sub

        Finally
            Me.L_PB_ANZ("AUS", 0)
        End Try

        ' Only the successful path resets the cursor here.
        Cursor.Current = Cursors.Default

    End Sub


    Private Sub KSANZ_KeyDown(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyEventArgs) Handles KSANZ.KeyDown

        ' Navigation keys are mapped to grid actions and marked handled. KeyValue holds Windows
        ' key codes: 37 to 40 are the arrow keys, 33 and 34 are PageUp and PageDown, 36 and 35 are
        ' Home and End, and 13 is Enter.
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue
            Case 38
                'KeyUp
                KSANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                e.Handled = True

            Case 40
                'KeyDown
                KSANZ.PerformAction(UltraGridAction.BelowRow, False, False)
                e.Handled = True

            Case 39 'Cursor rechts
                ' Left and right move cell by cell, as Tab and Shift+Tab would.
                KSANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                e.Handled = True

            Case 37 'Cursor links
                KSANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True

            Case 34
                'PageDown
                KSANZ.PerformAction(UltraGridAction.PageDown, False, False)
                e.Handled = True

            Case 33
                'PageUp
                KSANZ.PerformAction(UltraGridAction.PageUp, False, False)
                e.Handled = True

            Case 36
                'Pos1
                KSANZ.PerformAction(UltraGridAction.FirstRowInGrid, False, False)
                e.Handled = True

            Case 35
                'Ende
                KSANZ.PerformAction(UltraGridAction.LastRowInGrid, False, False)
                e.Handled = True

            Case 13
                ' At ebene 3, Enter copies the active KSANZ row's trimmed KNR into RDANZ's active
                ' cell. This happens only if that cell is KST and a row with a non-blank KNR
                ' exists. Otherwise the key is left unhandled.
                If ebene = 3 Then
                    'genau dann hast Du das Grid RDANZ aktiv
                    If RDANZ.ActiveCell.Column.Key <> "KST" Then
                        Exit Sub
                    End If
                    If KSANZ.ActiveRow Is Nothing OrElse iBSStr(KSANZ.ActiveRow.Cells("KNR").Value).Trim() = "" Then
                        Exit Sub
                    End If
                    RDANZ.ActiveCell.Value = iBSStr(KSANZ.ActiveRow.Cells("KNR").Value).Trim()
                    Call SUCHEN(dvBBKSTK, "", False)
                    ' The loop deselects each row until the first row whose KNR matches, which it
                    ' activates and scrolls into view. Rows after the match are left untouched.
                    For Each aktRow As UltraGridRow In KSANZ.Rows
                        If iBSStr(RDANZ.ActiveCell.Value).Trim() = iBSStr(aktRow.Cells("KNR").Value).Trim() Then
                            aktRow.Activated = True
                            aktRow.Selected = True
                            Me.KSANZ.ActiveRowScrollRegion.ScrollRowIntoView(Me.KSANZ.ActiveRow)
                            Exit For
                        Else
                            aktRow.Activated = False
                            aktRow.Selected = False
                        End If
                    Next

                    'Springt mit Return wieder eine Zelle höher
                    RDANZ.PerformAction(UltraGridAction.AboveCell, False, False)

                    'Ausschalten key handled
                    e.Handled = True
                    Exit Sub
                End If

                ' At other levels, an empty KOST is left alone. Otherwise KOST is overwritten with
                ' the active row's KNR and that row is reselected. Any exception here, such as one
                ' from a missing active row, is ignored.
                Try
                    If KOST.Value = "" Then
                    Else
                        KOST.Value = iBSStr(KSANZ.ActiveRow.Cells("KNR").Value).Trim()
                        Call SUCHEN(dvBBKSTK, "", False)
                        For Each aktRow As UltraGridRow In KSANZ.Rows
                            ' Only the KOST side is trimmed in this comparison, so a KNR with
                            ' surrounding blanks would not match.
                            If iBSStr(aktRow.Cells("KNR").Value) = iBSStr(KOST.Value).Trim() Then
                                aktRow.Activated = True
                                aktRow.Selected = True
                                Me.KSANZ.ActiveRowScrollRegion.ScrollRowIntoView(Me.KSANZ.ActiveRow)
                                Exit For
                            Else
                                aktRow.Activated = False
                                aktRow.Selected = False
                            End If
                        Next
                    End If

                Catch ex As Exception

                End Try

                ' Focus moves to PROJEKT after Enter whether or not a value was copied.
                PROJEKT.Focus()
                e.Handled = True
        End Select

    End Sub


    Private Sub KSANZ_ClickCell(ByVal sender As Object, _
    ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) _
    Handles KSANZ.ClickCell
        If StartMerker = True Then
            Exit Sub
        End If

        If KSANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If

        ' A click copies the active row's KNR: at ebene 2 into KOST, at any other level into the
        ' KST cell of RDANZ's active row.
        If ebene = 2 Then
            KOST.Value = KSANZ.ActiveRow.Cells("KNR").Value
        Else

            'Zelle: KST mit Übernahme Kostenstelle
            Try
                ' If RDANZ has no active row or no KST cell, the exception is ignored and nothing
                ' is copied.
                RDANZ.ActiveRow.Cells("KST").Value = KSANZ.ActiveRow.Cells("KNR").Value
            Catch ex As Exception

            End Try

        End If
    End Sub


End Class
