' Sets up and fills the lookup grids of the KASLO024 form: two InitializeLayout handlers style
' LOANZ and KAANZ, and two loaders fill KAANZ and WGANZ over the ODBC connection cnnPGMKAIBS.
' L_HOLE_KA reads KASKOA rows for KA_FIRMA into dtKASKOA, and L_HOLE_WG reads KASGEW rows of type
' L for GW_FIRMA into dtKASGEW. Each loader clears the grid's DataSource, refills a fresh
' DataTable and only then binds it again. The KAANZ number header shows dtKASKOA.Rows.Count, so
' that table has to be filled before the grid is bound. Activating a cell in KAANZ or WGANZ copies
' that row's NUMMER into the KA or WG field.
Imports System.Data.Odbc
Imports GL
Partial Friend Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Fore colour of the active row in both grids, paired with rgbBlueAlpha below.
    ''' </summary>
    Private rgbLightBlue As Color = Color.LightBlue
    ''' <summary>
    ''' Alpha 64 of 255 makes this a blue at about a quarter opacity, so the row's own colours still
    ''' show through behind the active-row highlight.
    ''' </summary>
    Private rgbBlueAlpha As Color = Color.FromArgb(64, 0, 0, 255)

    ''' <summary>
    ''' Styles band 0 of LOANZ, a read-only list where only LNR, BEZ, ME_ and STD stay visible, in
    ''' that order. Any exception in the main block is reported and ends the handler, which skips
    ''' the active-row colours, the saved layout and the translation.
    ''' </summary>
    Private Sub LOANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles LOANZ.InitializeLayout

        ' With ZEBRA_EIN the shared colour helper styles the grid. Otherwise cells get no borders
        ' and centred text, and the columns get fixed TLANZ colours further down.
        If ZEBRA_EIN Then
            Call iBSuGrid_InitFarben(LOANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            Me.LOANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
            Me.LOANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
            Me.LOANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn

        'Anzeigeart ändern um Mehrfachzeilen zu aktivieren
        Try
            ' Clearing the groups and adding the single group T1 with LevelCount 1 keeps every
            ' column on one row line. The loop below assigns each column to T1.
            band = e.Layout.Bands(0)
            With band
                .LevelCount = 1
                .Groups.Clear()
                .ClearGroupByColumns()
                .GroupHeadersVisible = False

                .Groups.Add("T1")
            End With

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

            ' Auto-Add kann auf true gestellt werden, damit das leer-Datensatz im Grid angezeigt wird
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            ' Clicks select the whole row, and MaxSelectedRows 1 allows only one selected row at a
            ' time.
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex

            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonWithPrompt
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32

            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            e.Layout.Override.MaxSelectedRows = 1

            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Default

            Me.LOANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            Me.LOANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            Me.LOANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            Me.LOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.LOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Me.LOANZ.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
            ' This global setting decides whether a filter row is shown, with Contains as its
            ' default operator, or whether the grid's default filter UI is used.
            If iBSVariable.GLDLLVar.SuchzeileInGrid Then
                Me.LOANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                Me.LOANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Contains
            Else
                Me.LOANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                Me.LOANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Default
            End If

            ' Every column is made read-only and placed in T1. The Select compares keys in lower
            ' case, so its keys match columns of any case. Columns not named in it are hidden, so
            ' new columns from the data source stay invisible until a Case is added for them.
            For Each column In band.Columns

                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

                column.Group = band.Groups("T1")


                ' und hier werden nur noch die Überschriften zugeordnet

                Select Case column.Key.ToLower
                    ' The header caption is the row count of dtKASLON, not a title. The format
                    ' "#####0" prints at least one digit and no separators, so 7 rows give "7". If
                    ' dtKASLON is Nothing, the outer Catch ends the handler.
                    Case "lnr"
                        column.Header.Caption = iBSInt(dtKASLON.Rows.Count).ToString("#####0")
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        column.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                    Case "bez"
                        column.Header.Caption = "Bezeichnung"
                        column.Width = 190
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Level = 0
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                    Case "me_"
                        column.Header.Caption = "ME"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Level = 0
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                    Case "std"
                        column.Header.Caption = "Std h"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        column.Level = 0
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                    Case Else 'Ausblenden alle Spalten, die noch nicht gesetzt sind
                        column.Hidden = True
                End Select

            Next

            ' Positions are set in display order, 0 to 3. If a key is missing, the positions
            ' already set stay in place, the rest are skipped and no error is reported.
            Try
                Dim intSpalte As Integer = 0

                e.Layout.Bands(0).Columns("LNR").Header.VisiblePosition = intSpalte
                intSpalte += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = intSpalte
                intSpalte += 1
                e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = intSpalte
                intSpalte += 1
                e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = intSpalte
                intSpalte += 1
            Catch ex As Exception
            End Try

        Catch ex As Exception
            ' The error is reported through Fehlermeldung, and leaving here means no saved layout
            ' or translation is applied to LOANZ.
            Dim neu As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try


        Try
            ' For LOANZ the active-row colours go on every band whether ZEBRA_EIN is set or not.
            ' KAANZ applies them only with ZEBRA_EIN.
            For Each band In Me.LOANZ.DisplayLayout.Bands

                With band.Override
                    .ActiveRowAppearance.ForeColor = rgbLightBlue
                    .ActiveRowAppearance.BackColor = rgbBlueAlpha
                End With

            Next
        Catch ex As Exception
            Dim neu As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' The saved user layout is loaded after all defaults, so its settings win over the ones
        ' set above. Translation runs last, over the final captions.
        If Me.LOANZ.iBSLayoutVerwalten Then
            Me.LOANZ.iBSLayoutLaden()
        End If

        Call iBSTranslateGrid(Me.LOANZ)

    End Sub

    ''' <summary>
    ''' Unbinds KAANZ, then queries KASKOA for KA_FIRMA ordered by NUMMER into a new dtKASKOA, and
    ''' binds it again.
    ''' </summary>
    Private Sub L_HOLE_KA()

        Me.KAANZ.DataSource = Nothing

        Dim cmdKAS As New OdbcCommand
        Try
            cmdKAS.Connection = cnnPGMKAIBS
            ' ODBC binds the ? markers by position, so the parameters must be added in the same
            ' order as the markers. The parameter name plays no part in the binding.
            cmdKAS.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? ORDER BY NUMMER ASC"
            cmdKAS.Parameters.Add("FIRMA", OdbcType.Int).Value = KA_FIRMA
            cmdKAS.CommandType = CommandType.Text
            daKASKOA.SelectCommand = cmdKAS
            dtKASKOA = New DataTable
            daKASKOA.Fill(dtKASKOA)
        Catch ex As Exception
            ' After an error the method still reaches the rebind below. If Fill failed, dtKASKOA
            ' is the new table created above, which may be empty or partly filled. If the failure
            ' came before that table was created, the previous table is bound.
            Dim neu As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdKAS Is Nothing Then cmdKAS.Dispose()
        End Try


        Me.KAANZ.DataSource = dtKASKOA

    End Sub

    ''' <summary>
    ''' Copies NUMMER of the active row into KA as a string. With no active row nothing changes.
    ''' </summary>
    Private Sub KAANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles KAANZ.AfterCellActivate

        If KAANZ.ActiveRow Is Nothing Then Exit Sub

        KA.Value = iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value)

    End Sub

    ''' <summary>
    ''' Styles band 0 of KAANZ with only NUMMER and BEZ visible. The status text is set and the form
    ''' refreshed first, so the message is painted before the layout work starts.
    ''' </summary>
    Private Sub KAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KAANZ.InitializeLayout

        Call iBS_SetStatusText("Aufbereiten Kostenartenanzeige...")
        Me.Refresh()

        ' Same choice as in LOANZ, but the non-zebra column colours here come from the OZANZ
        ' colours.
        If ZEBRA_EIN Then
            Call iBSuGrid_InitFarben(KAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            Me.KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
            Me.KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
            Me.KAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn

        'Anzeigeart ändern um Mehrfachzeilen zu aktivieren
        Try
            band = e.Layout.Bands(0)
            With band
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

            ' Auto-Add kann auf true gestellt werden, damit das leer-Datensatz im Grid angezeigt wird
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex

            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonWithPrompt
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32

            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1

            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Default

            Me.KAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.KAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            For Each column In band.Columns

                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                column.Group = band.Groups("T1")

                ' und hier werden nur noch die Überschriften zugeordnet

                Select Case column.Key.ToLower
                    Case "nummer"
                        ' The caption carries the row count of dtKASKOA, so 12 rows show as "Nr.
                        ' [12]". The table must already be filled when this runs.
                        column.Header.Caption = "Nr. [" & dtKASKOA.Rows.Count & "]"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        ' Filtering is switched off on both visible columns, so KAANZ offers no
                        ' filter on any shown column.
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0
                    Case "bez"
                        column.Header.Caption = "Bezeichnung"
                        column.Width = 200
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0
                    Case Else 'Ausblenden alle Spalten, die noch nicht gesetzt sind
                        ' Unlike LOANZ, hidden columns are also removed from the column chooser,
                        ' so users cannot show them again.
                        column.Hidden = True
                        column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select

            Next

            ' Same ordering pattern as in LOANZ: NUMMER goes to position 0 and BEZ to 1, and a
            ' missing key skips the rest without a message.
            Try
                Dim intSpalte As Integer = 0

                e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = intSpalte
                intSpalte += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = intSpalte
                intSpalte += 1
            Catch ex As Exception
            End Try

        Catch ex As Exception
            Dim neu As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' Here the active-row colours are set only when ZEBRA_EIN is on.
        If ZEBRA_EIN Then
            Try
                For Each band In Me.KAANZ.DisplayLayout.Bands

                    With band.Override
                        .ActiveRowAppearance.ForeColor = rgbLightBlue
                        .ActiveRowAppearance.BackColor = rgbBlueAlpha
                    End With

                Next
            Catch ex As Exception
                Dim neu As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' As in LOANZ, the saved layout overrides the defaults and translation comes last.
        If Me.KAANZ.iBSLayoutVerwalten Then
            Me.KAANZ.iBSLayoutLaden()
        End If

        Call iBSTranslateGrid(Me.KAANZ)

    End Sub

    ''' <summary>
    ''' Unbinds WGANZ, then loads the KASGEW rows of GW_FIRMA with TYP "L", ordered by NUMMER, into
    ''' a new dtKASGEW.
    ''' </summary>
    Private Sub L_HOLE_WG()

        Me.WGANZ.DataSource = Nothing

        Dim cmdGEW As New OdbcCommand
        cmdGEW.Parameters.Clear()
        Try
            cmdGEW.Connection = cnnPGMKAIBS
            cmdGEW.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? ORDER BY NUMMER"
            cmdGEW.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            ' The type is fixed to "L", so only rows of that type ever reach WGANZ.
            cmdGEW.Parameters.Add("TYP", OdbcType.Char).Value = "L"
            cmdGEW.CommandType = CommandType.Text
            daKASGEW.SelectCommand = cmdGEW
            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)

            ' If no rows come back, the method leaves before the rebind, so WGANZ stays unbound
            ' rather than showing an empty table. The Finally block still disposes the command.
            If dtKASGEW.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim neu As New Fehlermeldung(New StackTrace, ex, False, "")
            ' An error also leaves WGANZ unbound, unlike L_HOLE_KA, which rebinds after a failure.
            Exit Sub
        Finally
            If Not cmdGEW Is Nothing Then cmdGEW.Dispose()
        End Try


        Me.WGANZ.DataSource = dtKASGEW


    End Sub

    ''' <summary>
    ''' Copies NUMMER of the active WGANZ row into WG as a string. With no active row nothing
    ''' changes.
    ''' </summary>
    Private Sub WGANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles WGANZ.AfterCellActivate

        If WGANZ.ActiveRow Is Nothing Then Exit Sub

        WG.Value = iBSStr(WGANZ.ActiveRow.Cells("NUMMER").Value)

    End Sub

End Class
