' Handlers for a form that edits how an allocation is spread over cost types in the grid KAANZ.
' Each row carries an amount in euros (UMB), a percentage (UMP) and a "Rest" checkbox (UMR). The
' edit handler keeps amount and percentage mutually exclusive and keeps only one rest row, then
' calls L_RECHNEN. InitializeLayout styles the grid and sets which columns are shown and editable.
' Two helpers reset the marks in the grid OZANZ and build the project folder path BAUAKTE_PROJEKT
' from the KABPRZ table.
Imports CYLARIA.ENTW
Imports VS.FW
Imports Microsoft.VisualBasic
Imports System.Exception
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports ComCtl3.ComCtl3.ComCtl3
Imports combit.ListLabel27
Imports CYLARIA.ENTW.iBS.iBSClasses
Imports GL
Imports GL.iBSTranslate

Partial Friend Class KABUM218
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Event-Routinen"
    Private Sub KAANZ_AfterExitEditMode(sender As Object, e As EventArgs) Handles KAANZ.AfterExitEditMode
        ' While StartMerker is set, the handler returns before clearing any cells or calling
        ' L_RECHNEN.
        If StartMerker Then Exit Sub
        ' The branch is chosen by the key of the cell that was just edited.
        Select Case KAANZ.ActiveCell.Column.Key
            Case "UMB"
                Try
                    ' A zero or empty amount leaves the percentage alone, while any other amount
                    ' clears it. For example, entering 1500 in UMB empties UMP on the same row. If
                    ' the comparison throws, for example on a DBNull value, the exception is
                    ' swallowed and nothing is cleared.
                    If KAANZ.ActiveCell.Value = 0 Then
                    Else
                        KAANZ.ActiveRow.Cells("UMP").Value = Nothing
                    End If
                Catch ex As Exception
                End Try
            Case "UMP"
                Try
                    ' Same rule in the other direction: a non-zero percentage empties the amount
                    ' on the same row.
                    If KAANZ.ActiveCell.Value = 0 Then
                    Else
                        KAANZ.ActiveRow.Cells("UMB").Value = Nothing
                    End If
                Catch ex As Exception
                End Try
            Case "UMR"
                ' Only a newly checked rest box triggers the reset. Unchecking it leaves the other
                ' rows as they are.
                If iBSBool(KAANZ.ActiveRow.Cells("UMR").Value) Then
                    Dim row As UltraGridRow
                    ' Every row is unchecked, including the active one, and then the active row is
                    ' checked again. Only the active row is left as the rest row.
                    For Each row In KAANZ.Rows
                        row.Cells("UMR").Value = False
                    Next row
                    KAANZ.ActiveRow.Cells("UMR").Value = True
                End If
        End Select
        ' Runs after every edit that is not suppressed by StartMerker, whichever column was
        ' changed.
        L_RECHNEN()
    End Sub
    Private Sub KAANZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles KAANZ.KeyDown
        ' Up and Down move a cell and set Handled, so the grid does not move a second time.
        ' Delete, PgDn, PgUp and Home are passed on to the grid.
        Select Case e.KeyValue
            Case 46 'Entf
                e.Handled = False
            Case 38     'Up 
                KAANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case 40     'Down 
                KAANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case 39     'Right 
            Case 37     'Left 
            Case 34     'PgDn 
                e.Handled = False
            Case 33     'PgUp 
                e.Handled = False
            Case 36     'Home 
                e.Handled = False
            Case 13     'Enter 
                ' Enter moves to the cell below but leaves Handled False, so the grid still
                ' receives the key.
                KAANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = False
            Case 27     'ESC 
                Me.Close()
            Case 35     'End 
            Case 28
            Case 29
            Case 30
            Case 31
            Case 32
            Case Else
        End Select
        ' Reached after every key except where Close ends the form. The new active cell is put
        ' straight into edit mode, so the user can type without clicking first.
        KAANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
    End Sub

    Private Sub KAANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles KAANZ.MouseClick
        ' A click also opens the clicked cell for editing at once.
        KAANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
    End Sub

#End Region

#Region "Init-SubRoutinen"

    Private Sub KAANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KAANZ.InitializeLayout
        ' With zebra colouring on, row colours come from iBSuGrid_InitFarben. Otherwise solid cell
        ' and row borders and vertically centred text are used.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(KAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            KAANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            KAANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid

            KAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        'TEXTANZ
        Try
            ' All columns go into the single hidden group T1 on level 0, which gives one header
            ' row.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True      ' #4454 per Vorgabe UPDoppel03_2021.pdf
                e.Layout.Override.CellClickAction = CellClickAction.CellSelect
                .Columns("UMR").Style = ColumnStyle.CheckBox
                .Columns("UMR").Group = .Groups("T1")
                .Columns("UMR").Level = 0

                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = ShowInkButton.OnFocusExceptEditing
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                KAANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                KAANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                KAANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                KAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                KAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                Dim c As UltraGridColumn
                ' Each column starts as NoEdit. Only the cases below switch a column to
                ' ActivateOnly or AllowEdit.
                For Each c In .Columns
                    c.CellActivation = Activation.NoEdit
                    c.Group = .Groups("T1")
                    Select Case c.Key.ToLower
                        Case "nummer"
                            c.Header.Caption = "KA"
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.Width = 15
                            c.CellActivation = Activation.ActivateOnly
                            c.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            c.TabStop = False

                        Case "kbez"
                            c.Header.Caption = "Bezeichnung"
                            c.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.Width = 60
                            c.CellActivation = Activation.ActivateOnly
                            c.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            c.TabStop = False

                        Case "umb"
                            c.Header.Caption = "Umlage in €"
                            c.Header.ToolTipText = "Umlagebetrag auf diese Kostenart"
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.Width = 60
                            ' The mask allows an optional sign, up to nine integer digits and two
                            ' decimals, for example -123,456,789.99. The N2 format shows two
                            ' decimals.
                            c.CellActivation = Activation.AllowEdit
                            c.CellAppearance.TextHAlign = HAlign.Right
                            c.Format = "N2"
                            c.MaskInput = "-nnn,nnn,nnn.nn"
                            If Not ZEBRA_EIN Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            c.TabStop = True

                        Case "ump"
                            c.Header.Caption = "Umlage in %"
                            c.Header.ToolTipText = "Umlageprozentsatz auf diese Kostenart"
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.Width = 60
                            c.CellActivation = Activation.AllowEdit
                            c.CellAppearance.TextHAlign = HAlign.Right
                            c.Format = "N2"
                            c.MaskInput = "-nnn,nnn,nnn.nn"
                            If Not ZEBRA_EIN Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            c.TabStop = True

                        Case "umr"
                            c.Header.Caption = "Rest"
                            c.Header.ToolTipText = "Aktiviert: Auf diese Kostenart wird die Restumlage verteilt"
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.Width = 20
                            c.SortIndicator = SortIndicator.Descending
                            ' A checkbox column that can be edited. Its exclusivity is enforced in
                            ' KAANZ_AfterExitEditMode, not here.
                            c.CellActivation = Activation.AllowEdit
                            c.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            c.TabStop = True

                        Case Else
                            ' Any column not listed above is hidden and left out of the column
                            ' chooser, so users cannot show it again.
                            c.Hidden = True
                            c.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select
                Next c
                ' Positions are assigned in sequence 0 to 3 for NUMMER, KBEZ, UMB and UMP. UMR
                ' gets no explicit position here.
                Dim I1 As Integer = 0

                e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = I1
                I1 += 1
                e.Layout.Bands(0).Columns("KBEZ").Header.VisiblePosition = I1
                I1 += 1
                e.Layout.Bands(0).Columns("UMB").Header.VisiblePosition = I1
                I1 += 1
                e.Layout.Bands(0).Columns("UMP").Header.VisiblePosition = I1
                I1 += 1
            End With
            e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
            e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
            e.Layout.Override.SummaryFooterSpacingAfter = 0
            e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
            e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H
            Dim SUM_UMBWert As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
            Dim SUM_UMPWert As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
            With e.Layout.Bands(0)
                ' Sums are added only when the band has none yet. This stops a repeated
                ' InitializeLayout from adding duplicate footer sums.
                If .Summaries.Count = 0 Then
                    SUM_UMBWert = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("UMB"))
                    SUM_UMBWert.DisplayFormat = "{0:###,###,##0.00}"
                    SUM_UMBWert.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    SUM_UMBWert.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    SUM_UMBWert.Tag = "Umlagebetrag €"
                    SUM_UMBWert.Appearance.BackColor = FARBE_WIF_H
                    SUM_UMBWert.Appearance.BorderColor = FARBE_WIF_V
                    SUM_UMPWert = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("UMP"))
                    SUM_UMPWert.DisplayFormat = "{0:###,###,##0.00}"
                    SUM_UMPWert.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    SUM_UMPWert.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    SUM_UMPWert.Tag = "Umlageprozentsatz"
                    SUM_UMPWert.Appearance.BackColor = FARBE_WIF_H
                    SUM_UMPWert.Appearance.BorderColor = FARBE_WIF_V
                Else
                    SUM_UMBWert = .Summaries(0)
                    SUM_UMPWert = .Summaries(0)
                End If
            End With
        Catch ex As Exception
            ' On error the problem is reported through GL.Fehlermeldung and the handler stops.
            ' This skips the active-row colours, loading a saved layout and translation.
            Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        If ZEBRA_EIN Then
            Try
                Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
                Dim o As Infragistics.Win.UltraWinGrid.UltraGridOverride
                ' In zebra mode every band gets the active-row colours AKT_ZEILE_V and
                ' AKT_ZEILE_H.
                For Each band In KAANZ.DisplayLayout.Bands
                    With band
                        o = band.Override
                        o.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        o.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next band
            Catch ex As Exception
                Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        e.Layout.Override.ActiveCellAppearance.BackColor = System.Drawing.Color.Azure
        ' A saved layout is loaded after all defaults are set, so its settings win over them.
        ' Translation runs last on the final captions.
        If KAANZ.iBSLayoutVerwalten Then KAANZ.iBSLayoutLaden()

        iBSTranslateGrid(KAANZ)
    End Sub

#End Region

    ''' <summary>
    ''' Clears the MARK flag on every row of OZANZ and deselects each row, then makes the first row
    ''' the active one.
    ''' </summary>
    Private Sub L_MA_INI()
        Dim RowX As UltraGridRow
        For Each RowX In OZANZ.Rows
            With RowX
                ' Each row is activated for the duration of the change and deactivated again, so
                ' no row stays active from this loop.
                .Activated = True
                .Selected = False
                .Cells("MARK").Value = False
                .Activated = False
            End With
        Next RowX
        ' This loop stops after its first row, so only the first row is activated. On an empty
        ' grid no row is active.
        For Each RowX In OZANZ.Rows
            With RowX
                .Activated = True
                Exit For
            End With
        Next RowX
    End Sub

#Region "Holen Bauakte"
    ''' <summary>
    ''' Builds the project document folder BAUAKTE_PROJEKT from the base folder BAUAKTE, the BAUAKTE
    ''' entry in the KABPRZ data of the current company and project, and the optional subfolder
    ''' BAUAKTE_PR.
    ''' </summary>
    Private Sub L_HOLE_BA()
        ' With no base folder the routine returns before resetting BAUAKTE_PROJEKT, so any earlier
        ' value stays.
        If BAUAKTE = "" Then Exit Sub
        ' Reset first, so every later early exit leaves the path empty: no KABPRZ row, a short
        ' project name, or an error.
        BAUAKTE_PROJEKT = ""
        'holen Dateinamen Dokument
        Dim PROJEKTNAME As String = ""
        Dim cmdKABPRZ As New Odbc.OdbcCommand
        cmdKABPRZ.Parameters.Clear()
        Try
            cmdKABPRZ.Connection = cnnPGMKAIBS
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            ' ODBC parameters are positional. They must be added in the same order as the ?
            ' placeholders, FIRMA then PROJEKT.
            cmdKABPRZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPRZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABPRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdKABPRZ
            dtKABPRZ = New DataTable
            ' The result is kept in the dtKABPRZ field. Only its first row is read below.
            daKABPRZ.Fill(dtKABPRZ)
            If dtKABPRZ.Rows.Count = 0 Then Exit Sub
            'Projektnamen
            PROJEKTNAME = iBSStr(GL.UFModule.GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "BAUAKTE"))
            ' Project names shorter than four characters jump past the path building and leave
            ' BAUAKTE_PROJEKT empty.
            If PROJEKTNAME.Length < 4 Then
                GoTo LEGT_KAB
            End If
            ' For example, with BAUAKTE "X:\Akten" and project name "P1234", an empty BAUAKTE_PR
            ' gives "X:\Akten\P1234". A BAUAKTE_PR of "Plaene" gives "X:\Akten\P1234\Plaene".
            If iBSStr(BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAUAKTE & "\" & PROJEKTNAME
            Else
                BAUAKTE_PROJEKT = BAUAKTE & "\" & PROJEKTNAME & "\" & BAUAKTE_PR
            End If
LEGT_KAB:
        Catch ex As Exception
            Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' The command is disposed on every path out of the Try, including the early returns
            ' and the error case.
            If cmdKABPRZ IsNot Nothing Then cmdKABPRZ.Dispose()
        End Try
    End Sub


#End Region

End Class
