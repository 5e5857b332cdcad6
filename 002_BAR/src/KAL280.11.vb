' Configures the two selection grids of KAL280 and builds a backslash-joined path from the project
' record. BIANZ shows bidder rows with two editable checkboxes, DRU and BCC, around read-only BEZ
' and MAI columns. UGANZ shows subgroup rows of the value chosen in DD_OGR, with DRU as its only
' editable column. Both layout handlers follow the same order: base colours, a single column
' group, row selectors, per-column setup by lower-cased key, a fixed visible order, then
' active-row colours and iBSTranslateGrid. B_BI_Click and UGANZ_ClickCell set the DRU flags that
' these layouts make editable, and L_HOLE_BA reads KABPRZ to fill BAUAKTE_PROJEKT and show or hide
' BA_ANZ.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports Infragistics.Win
Imports System.Drawing.Printing
Imports GL

Partial Public Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '---------------------------------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------------------------------
    Private Sub BIANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BIANZ.InitializeLayout

        ' With ZEBRA_EIN set, iBSuGrid_InitFarben is given the POANZ colour pairs; otherwise only
        ' solid cell and row borders and vertically centred text are set, and the column cases
        ' below apply the TLANZ colours instead.
        If ZEBRA_EIN Then
            BAR_Subs.iBSuGrid_InitFarben(BIANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            BIANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            BIANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            BIANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Try

            ' Everything up to the matching Catch configures band 0 only; any exception, including
            ' a missing DRU, BCC, BEZ or MAI column key, ends the handler and also skips the
            ' active-row colours and iBSTranslateGrid below.
            With e.Layout.Bands(0)
                ' One level and one hidden group "T1" put all columns in a single row; the groups
                ' are cleared first so that a repeated InitializeLayout does not add a second T1.
                .LevelCount = 1

                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                .Override.HeaderClickAction = HeaderClickAction.SortMulti

                e.Layout.GroupByBox.Hidden = True

                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' neu 18.10.2011
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default

                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                ' Up to 1000 rows can be selected at once.
                e.Layout.Override.MaxSelectedRows = 1000
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.On
                ' neu 18.10.2011

                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect

                BIANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                BIANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                BIANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                BIANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                BIANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                BIANZ.DisplayLayout.Override.DefaultRowHeight = 25

                ' Gruppiere Spalten
                '===================
                .Columns("DRU").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("DRU").Group = .Groups("T1")
                .Columns("DRU").Level = 0

                .Columns("BCC").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("BCC").Group = .Groups("T1")
                .Columns("BCC").Level = 0


                Dim colEnum As UltraGridBand.ColumnEnumerator = .Columns.GetEnumerator

                Do While colEnum.MoveNext = True
                    Dim col As UltraGridColumn = colEnum.Current

                    ' Every column starts as ActivateOnly, so it can be focused but not edited;
                    ' only the DRU and BCC cases below switch to AllowEdit.
                    col.CellActivation = Activation.ActivateOnly
                    col.Group = .Groups("T1")

                    ' Keys are compared in lower case, so "DRU", "dru" and "Dru" all reach the
                    ' same case; any key not listed falls to Case Else and is hidden.
                    Select Case col.Key.ToLower
                        Case "dru"
                            col.Header.Caption = ""
                            col.Header.Appearance.Image = My.Resources.print_32
                            col.Header.Appearance.ImageHAlign = HAlign.Center
                            col.Header.ToolTipText = "Aktiviert: Dieser Bieter wird gedruckt."

                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe

                            col.CellAppearance.FontData.Bold = DefaultableBoolean.True

                            ' The 20-pixel width leaves room only for the checkbox; the header
                            ' shows the print image instead of a caption, with the tooltip
                            ' explaining the flag.
                            col.Width = 20
                            col.CellActivation = Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = True

                        Case "bez"
                            col.Header.Caption = "Bezeichnung"
                            col.Width = 190

                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe

                            ' For BEZ, the OZANZ colours set here stay only when ZEBRA_EIN is
                            ' true; when it is false, the TLANZ colours assigned a few lines below
                            ' replace them.
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H

                            col.AllowRowFiltering = DefaultableBoolean.False

                            col.Level = 0


                            col.Level = 0
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If


                            col.Hidden = False

                        Case "mai"
                            col.Header.Caption = "eMail"
                            col.Width = 190

                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe

                            ' MAI follows the same colour rule as BEZ: OZANZ colours stay with
                            ' ZEBRA_EIN on and are replaced by TLANZ colours with it off.
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H

                            col.AllowRowFiltering = DefaultableBoolean.False

                            col.Level = 0


                            col.Level = 0
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If


                            col.Hidden = False

                        Case "bcc"
                            col.Header.Caption = ""
                            col.Header.Appearance.Image = My.Resources.copy_16
                            col.Header.Appearance.ImageHAlign = HAlign.Center
                            ' The tooltip states how the BCC flag is used: the first flagged
                            ' bidder becomes the To address and the rest go into BCC.
                            col.Header.ToolTipText = "Aktiviert: Dieser Bieter wird als BCC an die Mail angehangen (außer dem ersten, dieser ist die AN-Adresse)."

                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe

                            col.CellAppearance.FontData.Bold = DefaultableBoolean.True

                            col.Width = 20
                            col.CellActivation = Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = True

                        Case Else
                            col.Hidden = True

                    End Select

                Loop

                ' The counter fixes the left-to-right order as DRU=0, BEZ=1, MAI=2, BCC=3,
                ' whatever order the data source supplies the columns in.
                Dim i As Integer = 0

                e.Layout.Bands(0).Columns("DRU").Header.VisiblePosition = i
                i = i + 1

                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("MAI").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("BCC").Header.VisiblePosition = i
                i = i + 1


            End With

        Catch ex As Exception
            Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)

            Exit Sub

        End Try

        ' A separate Try: when setting the active-row colours fails, the error is reported, but
        ' iBSTranslateGrid below still runs.
        Try

            Dim Band As UltraGridBand
            Dim Override As UltraGridOverride

            ' Active-row colours are set on every band, not only band 0, so child bands would use
            ' the same AKT_ZEILE pair.
            For Each Band In Me.BIANZ.DisplayLayout.Bands

                Override = Band.Override

                Override.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                Override.ActiveRowAppearance.BackColor = AKT_ZEILE_H

            Next
        Catch ex As Exception

            Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)

        End Try

        iBSTranslateGrid(BIANZ)

    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub B_BI_Click(sender As Object, e As EventArgs) Handles B_BI.Click

        ' Every row's DRU flag is set from the marker's value at click time; the marker is
        ' switched only after the loop, so all rows get the same value.
        For Each zeile As UltraGridRow In BIANZ.Rows

            ' When the marker is "+", all rows are checked; any other value, including an empty or
            ' unset marker, clears all rows.
            If B_BIMerker = "+" Then
                zeile.Cells("DRU").Value = True
            Else
                zeile.Cells("DRU").Value = False
            End If
        Next

        ' The button alternates: after checking all rows it shows del_16 and holds "-", so the
        ' next click clears all rows and brings back opts_16 with "+".
        If B_BIMerker = "+" Then
            B_BI.Image = My.Resources.del_16
            B_BIMerker = "-"
        Else
            B_BI.Image = My.Resources.opts_16
            B_BIMerker = "+"
        End If

    End Sub

    '---------------------------------------------------------------------------------------------------------------------------

    Private Sub UGANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs)

        ' StartMerker suppresses the toggle while it is true; with no active row, nothing is
        ' changed.
        If StartMerker Then Exit Sub

        If UGANZ.ActiveRow Is Nothing Then Exit Sub

        ' A click flips DRU for the active row and keeps the row's selection and colour in step:
        ' checked rows are selected and Aqua, unchecked rows are deselected and take
        ' POANZ_FARBE_H1.
        If UGANZ.ActiveRow.Cells("DRU").Value = True Then
            UGANZ.ActiveRow.Cells("DRU").Value = False
            UGANZ.ActiveRow.Selected = False
            UGANZ.ActiveRow.Appearance.BackColor = POANZ_FARBE_H1
        Else
            UGANZ.ActiveRow.Cells("DRU").Value = True
            UGANZ.ActiveRow.Selected = True
            UGANZ.ActiveRow.Appearance.BackColor = Color.Aqua
        End If

    End Sub

    '---------------------------------------------------------------------------------------------------------------------------
    Private Sub UGANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)

        ' The same colour choice as in the BIANZ layout: zebra colours via iBSuGrid_InitFarben, or
        ' solid borders with per-column TLANZ or POANZ colours.
        If ZEBRA_EIN Then
            BAR_Subs.iBSuGrid_InitFarben(UGANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            UGANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            UGANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            UGANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        ' The status text is shown and the form is repainted before the layout work, so the
        ' message is visible while the grid is built; it is cleared only at the end of the
        ' handler.
        iBS_SetStatusText("Aufbereiten Untergruppenanzeige...")
        Me.Refresh()

        Try

            ' The layout block matches the BIANZ one except that only DRU is a checkbox, and only
            ' DRU and BEZ stay visible; on an exception the handler returns before the status text
            ' is cleared.
            With e.Layout.Bands(0)
                .LevelCount = 1

                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                .Override.HeaderClickAction = HeaderClickAction.SortMulti

                e.Layout.GroupByBox.Hidden = True

                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' neu 18.10.2011
                '===============
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default

                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                e.Layout.Override.MaxSelectedRows = 1000
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.On
                ' neu 18.10.2011
                '===============

                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect

                UGANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                UGANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                UGANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                UGANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                UGANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                UGANZ.DisplayLayout.Override.DefaultRowHeight = 25

                ' Gruppiere Spalten
                '===================
                .Columns("DRU").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("DRU").Group = .Groups("T1")
                .Columns("DRU").Level = 0

                Dim colEnum As UltraGridBand.ColumnEnumerator = .Columns.GetEnumerator

                Do While colEnum.MoveNext = True
                    Dim col As UltraGridColumn = colEnum.Current

                    col.CellActivation = Activation.ActivateOnly
                    col.Group = .Groups("T1")

                    Select Case col.Key.ToLower
                        Case "dru"
                            col.Header.Caption = ""
                            col.Header.Appearance.Image = My.Resources.print_32
                            col.Header.Appearance.ImageHAlign = HAlign.Center
                            ' Here DRU marks which subgroups are used for the bidder list rather
                            ' than which rows are printed.
                            col.Header.ToolTipText = "Aktiviert: Diese Untergruppen werden für die Bieterliste berücksichtigt."

                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe

                            col.CellAppearance.FontData.Bold = DefaultableBoolean.True

                            col.Width = 20
                            col.CellActivation = Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = True

                        Case "bez"
                            ' The header caption holds the DD_OGR value current at layout time, so
                            ' with a value of 12 it reads "Untergruppe von: 12"; a later change of
                            ' DD_OGR updates it only when the layout is initialised again.
                            col.Header.Caption = "Untergruppe von: " & DD_OGR.Value

                            col.Width = 200

                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.ToolTipText = "Zur Änderung: Rechtsklick"
                            col.Header.Appearance.BackColor = HeaderFarbe

                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            ' With ZEBRA_EIN on, BEZ sets no cell colours of its own and keeps the
                            ' zebra colours.
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = POANZ_FARBE_V1
                                col.CellAppearance.BackColor = POANZ_FARBE_H1
                            End If

                            col.AllowRowFiltering = DefaultableBoolean.False

                            col.Level = 0

                        Case Else
                            col.Hidden = True

                    End Select

                Loop

                ' DRU goes to position 0 and BEZ to position 1; all other columns were hidden in
                ' the loop.
                Dim i As Integer = 0
                e.Layout.Bands(0).Columns("DRU").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = i
                i = i + 1

            End With

        Catch ex As Exception
            Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)

            Exit Sub

        End Try

        ' Unlike the BIANZ handler, a failure here returns at once, skipping iBSTranslateGrid and
        ' the status reset.
        Try

            Dim Band As UltraGridBand
            Dim Override As UltraGridOverride

            For Each Band In Me.UGANZ.DisplayLayout.Bands

                Override = Band.Override

                Override.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                Override.ActiveRowAppearance.BackColor = AKT_ZEILE_H

            Next
        Catch ex As Exception

            Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Exit Sub

        End Try

        iBSTranslateGrid(UGANZ)
        iBS_SetStatusText("")

    End Sub
    '---------------------------------------------------------------------------------
    Private Sub L_HOLE_BA()

        ' BA_ANZ is hidden first, so it stays hidden on every early exit and on any error; only a
        ' usable path shows it again.
        BA_ANZ.Hide()

        ' With no BAUAKTE root, neither the query nor the reset of BAUAKTE_PROJEKT runs, so that
        ' variable keeps whatever it held before.
        If BAUAKTE = "" Then Exit Sub

        Dim Dienst_coco As OdbcCommand = New OdbcCommand

        Dienst_coco.Parameters.Clear()

        Try

            Dienst_coco.Connection = cnnPGMKAIBS

            ' ODBC binds "?" markers by position, not by the parameter names, so FIRMA must be
            ' added before PROJEKT to match the WHERE clause.
            Dienst_coco.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"

            Dienst_coco.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            Dienst_coco.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            Dienst_coco.CommandType = System.Data.CommandType.Text

            daKABPRZ.SelectCommand = Dienst_coco

            ' A new DataTable is filled on each call, so rows from an earlier project never remain
            ' in dtKABPRZ.
            dtKABPRZ = New DataTable

            daKABPRZ.Fill(dtKABPRZ)

            ' With no project record, BAUAKTE_PROJEKT is emptied and BA_ANZ stays hidden.
            If dtKABPRZ.Rows.Count = 0 Then ' Datensatz nicht vorhanden
                BAUAKTE_PROJEKT = ""
                Exit Sub
            End If

            ' It is reset before the checks, so a record whose DATEN has no usable BAUAKTE entry
            ' also leaves it empty.
            BAUAKTE_PROJEKT = ""

            ' Only the first returned row is used; GetItemID extracts the "BAUAKTE" entry from its
            ' DATEN field, and the value is trimmed before each test and use.
            If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE")).Trim <> "" Then

                Dim BA As String = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE")).Trim

                ' Values of one to four characters are ignored: BAUAKTE_PROJEKT stays empty and
                ' BA_ANZ hidden.
                If BA.Length > 4 Then
                    ' With root "R", entry "P1234X" and an empty BAUAKTE_PR the path is
                    ' "R\P1234X"; with BAUAKTE_PR "S" it becomes "R\P1234X\S".
                    If iBSStr(BAUAKTE_PR).Trim = "" Then
                        BAUAKTE_PROJEKT = BAUAKTE & "\" & iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE")).Trim
                    Else
                        BAUAKTE_PROJEKT = BAUAKTE & "\" & iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE")).Trim & "\" & BAUAKTE_PR
                    End If

                    Me.BA_ANZ.Value = BAUAKTE_PROJEKT
                    BA_ANZ.Show()
                End If

            End If

        Catch ex As Exception

            Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        Finally
            ' The command is disposed on every path, including the early Exit Sub after an empty
            ' result, because Finally runs in that case too.
            If Not Dienst_coco Is Nothing Then Dienst_coco.Dispose()
        End Try
    End Sub

End Class
