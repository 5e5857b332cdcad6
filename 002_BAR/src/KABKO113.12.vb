' Sets up and fills a dialog that assigns marked positions of a source project to a target
' project. The QUANZ grid layout handler styles the position list so that only the MARK checkbox
' column can be edited, and it shows exactly six columns in a fixed order. L_ANZ_ZPR and L_ANZ_QPR
' each look up one project row in KABPRO by company and number. Both share the daKABPRO adapter
' and the dtKABPRO table, so dtKABPRO holds whichever project was loaded last. L_ANZ_QPR falls
' back to ZProjekt when QProjekt is empty, so it relies on ZProjekt being set before it runs. The
' target project's OZ digit settings go into the form fields z_oz*, and the source project's go
' into the shared BAR_Global.G_OZ* values.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports VS.MEM
Imports CYLARIA.ENTW.IBS
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics
Imports System
Imports GL.UFModule
Imports GL.GLModule
Imports BAR.BAR_Global
Imports BAR.BAR_SUBS

Partial Friend Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when the grid builds its layout. It applies the colour scheme, fonts and selection
    ''' behaviour, then configures each column by its key, and ends by translating the grid and
    ''' showing it.
    ''' </summary>
    Private Sub QUANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles QUANZ.InitializeLayout

        ' The status text and the Refresh call paint the message before the slower layout work
        ' starts.
        Me.iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        Me.Refresh()

        ' With zebra colouring on, the shared helper colours the rows. Otherwise the grid gets
        ' solid cell and row borders, and the per-column colours further down apply instead.
        If BAR_Global.ZEBRA_EIN = True Then
            BAR_Subs.iBSuGrid_InitFarben(QUANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
        Else
            QUANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            QUANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            QUANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try

            ' Every step below works on the first band only, which is the band holding the
            ' position rows.
            With e.Layout.Bands(0)
                ' A single level and a single hidden group "T1" keep all columns on one header
                ' row. Each visible column is later given Level 0 in that group so that none of
                ' them wraps onto a second level.
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False

                .Groups.Add("T1")

                ' With ExternalSortMulti, a header click sets sort indicators on one or more
                ' columns but leaves the ordering of the rows to code outside the grid.
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.ExternalSortMulti
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                ' Empty rows fill the rest of the grid area, and row selectors are switched off.
                ' The row selector settings that follow only take effect if selectors are turned
                ' on again later, for example through the column chooser.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' Extended row selection, a 9999-row limit and RowSelect on cell click let the
                ' user select a whole block of positions at once.
                e.Layout.Override.MaxSelectedRows = 9999

                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never

                e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                QUANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                QUANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                QUANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                ' Row height comes from zianz_zh, so every row has the same fixed height.
                QUANZ.DisplayLayout.Override.DefaultRowHeight = zianz_zh
                QUANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                QUANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

                ' The first checked menu entry sets the font size, tested in the order 9, 10, 11,
                ' 12. If none of them is checked, the size is 8 pt. For example, with tsm_10 and
                ' tsm_12 both checked, the result is 10 pt.
                If Me.tsm_09.Checked Then
                    QUANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                ElseIf Me.tsm_10.Checked Then
                    QUANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                ElseIf Me.tsm_11.Checked Then
                    QUANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                ElseIf Me.tsm_12.Checked Then
                    QUANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                Else
                    QUANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                End If

                ' MARK is set up before the loop. The loop sets these values again. If the data
                ' source has no MARK column, this line throws, the Catch below ends the handler,
                ' and the grid is never translated or shown.
                .Columns("MARK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("MARK").Group = .Groups("T1")
                .Columns("MARK").Level = 0 'Gruppenlevel korrigiert.

                ' Each column starts out disabled and inside group T1. Only the MARK case below
                ' switches a column back to AllowEdit, so the checkbox is the one editable cell in
                ' every row.
                For Each cl As UltraGridColumn In .Columns
                    cl.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    cl.Group = .Groups("T1")

                    ' The match uses lower-case keys, so it works whatever case the data source
                    ' uses for its column names. Any key not listed here is hidden.
                    Select Case cl.Key.ToLower
                        Case "mark"

                            cl.Header.Caption = ""
                            cl.Header.Appearance.Image = My.Resources.opts_16
                            cl.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center

                            cl.Header.ToolTipText = "Aktiviert: Diese markierte Quellposition wird dem Zielprojekt zugeordnet."
                            cl.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center

                            cl.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                            cl.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

                            cl.Width = 20 'mark

                            ' This is the only column the user can change. TabStop keeps it
                            ' reachable with the keyboard, while the disabled columns are skipped.
                            cl.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            cl.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            ' Colours for each column are applied only when zebra colouring is
                            ' off, so they never override the row colours set by the zebra helper.
                            If Not BAR_Global.ZEBRA_EIN = True Then
                                cl.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                cl.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If
                            cl.AllowRowFiltering = DefaultableBoolean.False
                            cl.Level = 0 'Gruppenlevel korrigiert.
                            cl.TabStop = True

                        Case "droz"

                            ' The caption is built once, from the value HITS has at the moment the
                            ' layout is initialised. It stays the same until the layout is built
                            ' again.
                            cl.Header.Caption = "Position [" & HITS & "]"
                            cl.Width = 70
                            cl.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            cl.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            cl.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            If Not BAR_Global.ZEBRA_EIN = True Then
                                cl.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                cl.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            cl.AllowRowFiltering = DefaultableBoolean.False
                            cl.Level = 0 'Gruppenlevel korrigiert.

                        Case "kurz"

                            cl.Header.Caption = "Kurztext"
                            cl.Width = 190 'kurz
                            cl.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            cl.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            cl.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not BAR_Global.ZEBRA_EIN = True Then
                                cl.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                cl.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            cl.AllowRowFiltering = DefaultableBoolean.False
                            cl.Level = 0 'Gruppenlevel korrigiert.

                        Case "lvme"

                            cl.Header.Caption = "LV Menge"
                            cl.Width = 70
                            cl.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            cl.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            cl.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not BAR_Global.ZEBRA_EIN = True Then
                                cl.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                cl.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            cl.AllowRowFiltering = DefaultableBoolean.False
                            cl.Level = 0 'Gruppenlevel korrigiert.

                        Case "me__"

                            cl.Header.Caption = "ME"
                            cl.Width = 30 'me
                            cl.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            cl.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            cl.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not BAR_Global.ZEBRA_EIN = True Then
                                cl.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                cl.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            cl.AllowRowFiltering = DefaultableBoolean.False
                            cl.Level = 0 'Gruppenlevel korrigiert.

                        Case "ep__"

                            cl.Header.Caption = "EP €"
                            cl.Width = 70
                            cl.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            cl.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            cl.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not BAR_Global.ZEBRA_EIN = True Then
                                cl.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                cl.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            cl.AllowRowFiltering = DefaultableBoolean.False
                            cl.Level = 0 'Gruppenlevel korrigiert.

                        ' Every other column of the data source stays loaded but is not shown.
                        Case Else

                            cl.Hidden = True

                    End Select

                Next
            End With

            ' The counter gives the visible columns positions 0 to 5 in this order: MARK, DROZ,
            ' KURZ, LVME, ME__, EP__. To insert a column, add another assignment and increment at
            ' the place where it should appear.
            Dim akku_spalte As Integer = 0

            e.Layout.Bands(0).Columns("MARK").Header.VisiblePosition = akku_spalte
            akku_spalte = akku_spalte + 1
            e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = akku_spalte
            akku_spalte = akku_spalte + 1
            e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = akku_spalte
            akku_spalte = akku_spalte + 1
            e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = akku_spalte
            akku_spalte = akku_spalte + 1
            e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = akku_spalte
            akku_spalte = akku_spalte + 1
            e.Layout.Bands(0).Columns("EP__").Header.VisiblePosition = akku_spalte
            akku_spalte = akku_spalte + 1

        Catch ex As Exception
            Dim LG As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' When zebra colouring is on, each band also gets the highlight colours for the active
        ' row.
        If BAR_Global.ZEBRA_EIN = True Then
            Try
                For Each b1 As UltraGridBand In QUANZ.DisplayLayout.Bands

                    With b1.Override

                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H

                    End With

                Next b1
            Catch ex As Exception
                Dim LG As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' Translation runs after all captions and tooltips are set, so it works on the final
        ' header texts.
        GL.iBSTranslate.iBSTranslateGrid(QUANZ)
        QUANZ.Show()

    End Sub

    ''' <summary>
    ''' Loads the target project ZProjekt for the company PR_FIRMA into dtKABPRO. It shows the
    ''' project number and first name line in Z_PROJEKT and stores the project's OZ digit settings
    ''' in the z_oz* fields. If no row is found or the query fails, the form closes.
    ''' </summary>
    Private Sub L_ANZ_ZPR()

        Dim CMD_ODBC As New OdbcCommand

        CMD_ODBC.Parameters.Clear()

        Try

            ' The query uses positional ? parameters, so the parameters must be added in the same
            ' order as the placeholders: FIRMA first, then NUMMER.
            CMD_ODBC.Connection = cnnPGMKAIBS
            CMD_ODBC.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            CMD_ODBC.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            CMD_ODBC.Parameters.Add("NUMMER", OdbcType.Char).Value = ZProjekt
            CMD_ODBC.CommandType = CommandType.Text
            daKABPRO.SelectCommand = CMD_ODBC
            ' The table is cleared before Fill so that rows from an earlier lookup, including the
            ' source project, cannot mix with this result.
            dtKABPRO.Clear()
            daKABPRO.Fill(dtKABPRO)

            ' If no project row matches, the code builds a message from keyed entries. T0 holds
            ' the text, B0 holds the only button, and the other text and button slots are blank.
            ' It then resets DollarStatus, shows the message and closes the form. The Exit Sub
            ' still runs the Finally block.
            If dtKABPRO.Rows.Count = 0 Then

                BAR_Global.ASKText = ""
                ' The project number in this message comes from the first row of dtKAUSER, not
                ' from ZProjekt.
                PutItemID(BAR_Global.ASKText, "T0", "Projekt " & iBSStr(BAR_Global.dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden !")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "F")

                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                Me.Close()
                Exit Sub

            End If

            Dim Z_NUMMER, Z_KUBEZ1, Z_KUBEZ2, Z_KUBEZ3 As String

            ' Only the first row is used. iBSStr and Trim strip padding from the fixed-width Char
            ' columns before the values are joined into the label text.
            Z_NUMMER = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Z_KUBEZ1 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Z_KUBEZ2 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Z_KUBEZ3 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            Z_PROJEKT.Text = "Zielprojekt: " & Z_NUMMER & " " & Z_KUBEZ1

            ' These digit counts stay in fields of this form. The source project's values, by
            ' contrast, go into BAR_Global.
            z_ozst5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            z_ozst4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            z_ozst3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            z_ozst2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            z_ozst1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            z_ozpos = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            z_ozind = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception
            Dim LG As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Me.Close()
        Finally
            ' The Finally block disposes of the command on every path, including the not-found
            ' exit.
            If Not CMD_ODBC Is Nothing Then
                CMD_ODBC.Dispose()
            End If

        End Try

    End Sub


    ''' <summary>
    ''' Loads the source project QProjekt, shows it in Q_PROJEKT and stores its OZ digit settings in
    ''' the BAR_Global.G_OZ* values. Finally it makes the matching row in the project grid PRANZ the
    ''' active row.
    ''' </summary>
    Private Sub L_ANZ_QPR()


        ' An empty source project falls back to the target project, so the source and target are
        ' the same project until the user picks another one.
        If QProjekt = "" Then
            QProjekt = ZProjekt
        End If

        ' This point is reached only when ZProjekt is empty too. The message uses the same keyed
        ' layout as the other notices, but a different BI value. The method returns without
        ' closing the form, so the user can still pick a project.
        If QProjekt = "" Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Es ist kein Quellproekt eingestellt!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If

        Dim CMD_ODBC As New OdbcCommand

        CMD_ODBC.Parameters.Clear()

        ' These variables are declared outside the Try, but they are only used inside it, for the
        ' label text.
        Dim Q_NUMMER, Q_KUBEZ1, Q_KUBEZ2, Q_KUBEZ3 As String

        Try

            CMD_ODBC.Connection = cnnPGMKAIBS
            CMD_ODBC.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            CMD_ODBC.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            CMD_ODBC.Parameters.Add("NUMMER", OdbcType.Char).Value = QProjekt
            CMD_ODBC.CommandType = CommandType.Text
            daKABPRO.SelectCommand = CMD_ODBC
            dtKABPRO.Clear()
            ' This call reuses the same adapter and table as L_ANZ_ZPR, so dtKABPRO now holds the
            ' source project instead of the target project.
            daKABPRO.Fill(dtKABPRO)

            ' Same handling as for the target project: the message names QProjekt itself, and then
            ' the form is closed.
            If dtKABPRO.Rows.Count = 0 Then

                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Projekt " & QProjekt & " nicht gefunden!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "F")

                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                Me.Close()
                Exit Sub

            End If

            Q_NUMMER = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Q_KUBEZ1 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Q_KUBEZ2 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Q_KUBEZ3 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

            Q_PROJEKT.Text = "Quellprojekt: " & Q_NUMMER & " " & Q_KUBEZ1

            ' These shared values hold the source project's OZ digit counts, so any other code
            ' that reads BAR_Global.G_OZ* sees the source project's settings.
            BAR_Global.G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            BAR_Global.G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            BAR_Global.G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            BAR_Global.G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            BAR_Global.G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            BAR_Global.G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            BAR_Global.G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception
            ' Errors are logged and the form is closed. Because the Catch block does not end the
            ' method, the grid search below still runs afterwards.
            Dim LG As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Me.Close()
        Finally
            If Not CMD_ODBC Is Nothing Then
                CMD_ODBC.Dispose()
            End If
        End Try

        ' The trimmed NUMMER cell is compared with QProjekt exactly as QProjekt is stored. For
        ' example, a project number of "4711" activates the row whose NUMMER is "4711   ". Only
        ' the first match is activated. If no row matches, the active row stays as it was.
        For Each zeile As UltraGridRow In PRANZ.Rows
            If iBSStr(zeile.Cells("NUMMER").Value).Trim = QProjekt Then
                zeile.Activated = True
                Exit For
            End If
        Next

    End Sub

End Class
