' Turns the ZEANZ grid into a fixed-size entry sheet for payment rows and handles the menu command
' that processes it. L_INI_ZE builds an 11-column, all-string DataTable of 999 blank rows and
' binds it to ZEANZ. Binding raises InitializeLayout, where ZEANZ_InitializeLayout sets which
' columns show, their captions, which can be edited, their order, the colours and a sum footer for
' ZSU. StartMerker is held True while the table is built and bound, and zdatum is reset to today.
' The tsm_ZEIN click calls L_HOLE_MW first, then L_ZEIN with a mode letter chosen from
' DollarStatus.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports GL.iBSVariable.GLDLLVar

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs whenever ZEANZ gets a data source, as L_INI_ZE does, so every rebind reapplies the
    ''' captions, editability, order and footer built here.
    ''' </summary>
    Private Sub ZEANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ZEANZ.InitializeLayout

        ' In a single-line If, every colon-separated statement after Else belongs to the Else
        ' branch, so the solid borders and vertical centring apply only when zebra colouring is
        ' off.
        If ZEBRA_EIN Then iBSuGrid_InitFarben(ZEANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3) Else ZEANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid : ZEANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid : ZEANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle

        Dim b As UltraWinGrid.UltraGridBand
        Dim i As Int32
        Dim i2 As Infragistics.Win.UltraWinGrid.SummarySettings

        Try

            ' All configuration targets band 0, the only band a flat DataTable produces.
            b = e.Layout.Bands(0)

            ' One level with one group that has hidden headers lays every column out in a single
            ' plain row; each visible column is later put into group T1 at level 0.
            b.LevelCount = 1
            b.Groups.Clear()
            b.GroupHeadersVisible = False
            Dim mygroup6 As Infragistics.Win.UltraWinGrid.UltraGridGroup
            mygroup6 = b.Groups.Add("T1")

            ' The group-by box is hidden and columns are stretched to the grid width, so the
            ' widths set below act as proportions rather than fixed pixels.
            e.Layout.GroupByBox.Hidden = True '         'Gruppierungsring

            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            ' Empty rows fill the grid area below the data, on top of the 999 blank rows L_INI_ZE
            ' already supplies.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True    ' Zeilenselektoren 
            e.Layout.Override.RowSelectorNumberStyle = UltraWinGrid.RowSelectorNumberStyle.RowIndex 'mit Zeilennummer
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            ' Selection is limited to 100 rows, and a click selects a single cell (see
            ' CellClickAction below) rather than a whole row.
            e.Layout.Override.MaxSelectedRows = 100
            '08.06.09 27421 Fehlermeldung 5964 beseitigt
            e.Layout.Override.ShowInkButton = ShowInkButton.Never
            '11.02.10 A16DC8B0
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
            e.Layout.Override.CellClickAction = CellClickAction.CellSelect          'einzelne Zellen selektieren

            ZEANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            ZEANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            ZEANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight


            ZEANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            ZEANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' Fixed row height for every row, including the generated blank rows.
            ZEANZ.DisplayLayout.Override.DefaultRowHeight = 25

            ' The filter row and its Contains default follow the application setting, but each
            ' visible column below sets AllowRowFiltering False, so the filter row offers no
            ' filter cells on the shown columns.
            If AppVar.SuchzeileInGrid Then
                ZEANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                ZEANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Contains
            Else
                ZEANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                ZEANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Default
            End If

            ' Every column is first made read-only and put into group T1. The Select then unlocks
            ' or styles the known keys and hides the rest.
            For Each c As UltraWinGrid.UltraGridColumn In b.Columns
                c.CellActivation = Activation.NoEdit

                c.Group = b.Groups("T1")
                ' Keys are compared in lower case, so the upper-case names from L_INI_ZE ("RNR",
                ' "ZSU" and so on) match these lower-case cases.
                Select Case c.Key.ToLower
                    Case Is = "rnr"
                        c.Header.Caption = "Bnr."
                        c.Width = 50
                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        ' Only RNR, ZSU, ZDA and RDA get AllowEdit. Every other shown column keeps
                        ' NoEdit from the top of the loop.
                        c.CellActivation = Activation.AllowEdit
                        If ZEBRA_EIN = False Then c.CellAppearance.ForeColor = OZANZ_FARBE_V : c.CellAppearance.BackColor = OZANZ_FARBE_H
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                    Case Is = "zsu"
                        c.Header.Caption = "Zahlung " & Kürzel_WE
                        c.Width = 80
                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = HAlign.Right
                        c.CellActivation = Activation.AllowEdit
                        If ZEBRA_EIN = False Then c.CellAppearance.ForeColor = OZANZ_FARBE_V : c.CellAppearance.BackColor = OZANZ_FARBE_H
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                    Case Is = "zda"
                        c.Header.Caption = "am"
                        c.Width = 65
                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.CellActivation = Activation.AllowEdit
                        If ZEBRA_EIN = False Then c.CellAppearance.ForeColor = OZANZ_FARBE_V : c.CellAppearance.BackColor = OZANZ_FARBE_H
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                        ' The two date columns, ZDA and RDA, share UDT_BDA as their editor. Their
                        ' blank rows start as DBNull, so the editor opens empty rather than on a
                        ' date.
                        c.EditorComponent = UDT_BDA
                    Case Is = "ag1"
                        c.Header.Caption = "Auftraggeber"
                        c.Width = 100

                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then c.CellAppearance.ForeColor = OZANZ_FARBE_V : c.CellAppearance.BackColor = OZANZ_FARBE_H
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                        ' Read-only columns are taken out of the tab order, so Tab moves only
                        ' among RNR, ZSU, ZDA and RDA.
                        c.TabStop = False
                    Case Is = "te1"
                        c.Header.Caption = "Betreff"
                        c.Width = 100

                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then c.CellAppearance.ForeColor = OZANZ_FARBE_V : c.CellAppearance.BackColor = OZANZ_FARBE_H
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                        c.TabStop = False
                    Case Is = "rsu"
                        ' The caption depends on the document type chosen in DD_TYP. For any value
                        ' other than "R", "A" or "W" the caption is not set here.
                        If DD_TYP.Value = "R" Then
                            c.Header.Caption = "Rechnung " & Kürzel_WE
                        ElseIf DD_TYP.Value = "A" Then
                            c.Header.Caption = "Angebot " & Kürzel_WE
                        ElseIf DD_TYP.Value = "W" Then
                            c.Header.Caption = "Wartesaal " & Kürzel_WE
                        End If
                        c.Header.ToolTipText = "Summe nach dem Ausdruck der Rechnung..."
                        c.Width = 80
                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then c.CellAppearance.ForeColor = OZANZ_FARBE_V : c.CellAppearance.BackColor = OZANZ_FARBE_H
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                        c.TabStop = False
                    Case Is = "rda"
                        c.Header.Caption = "vom"
                        c.Width = 65

                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.CellActivation = Activation.AllowEdit
                        If ZEBRA_EIN = False Then c.CellAppearance.ForeColor = OZANZ_FARBE_V : c.CellAppearance.BackColor = OZANZ_FARBE_H
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                        c.EditorComponent = UDT_BDA
                    Case Is = "knr"
                        c.Header.Caption = "Kunde"
                        c.Width = 50
                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then c.CellAppearance.ForeColor = OZANZ_FARBE_V : c.CellAppearance.BackColor = OZANZ_FARBE_H
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                        c.TabStop = False
                    Case Is = "int"
                        c.Header.Caption = "Intern"
                        c.Width = 50
                        c.Header.Appearance.TextHAlign = HAlign.Left
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN = False Then c.CellAppearance.ForeColor = OZANZ_FARBE_V : c.CellAppearance.BackColor = OZANZ_FARBE_H
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                        c.TabStop = False
                    Case Is = "ust"
                        c.Header.Caption = "Ust"
                        c.Width = 50
                        c.Header.Appearance.TextHAlign = HAlign.Center
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then c.CellAppearance.ForeColor = OZANZ_FARBE_V : c.CellAppearance.BackColor = OZANZ_FARBE_H
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                        c.TabStop = False

                    Case Is = "net"
                        c.Header.Caption = "Netto €"
                        c.Width = 80
                        c.Header.Appearance.TextHAlign = HAlign.Center
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then c.CellAppearance.ForeColor = OZANZ_FARBE_V : c.CellAppearance.BackColor = OZANZ_FARBE_H
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                        c.TabStop = False

                    ' Any column not listed is hidden and kept out of the column chooser, so the
                    ' user cannot bring it back.
                    Case Else
                        c.Hidden = True
                        c.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next


            ' Visible positions are assigned in sequence from 0. NET is placed before UST here,
            ' although the table adds UST first, so the display order differs from the table's
            ' column order.
            i = 0

            e.Layout.Bands(0).Columns("RNR").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(0).Columns("ZSU").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(0).Columns("ZDA").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(0).Columns("AG1").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(0).Columns("TE1").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(0).Columns("RSU").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(0).Columns("KNR").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(0).Columns("INT").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(0).Columns("RDA").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(0).Columns("NET").Header.VisiblePosition = i
            i = i + 1
            e.Layout.Bands(0).Columns("UST").Header.VisiblePosition = i
            i = i + 1

            '  Gesamtsummenzeile
            e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
            ' The summary footer sits at the bottom with no caption and no gap after the last row.
            e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
            'Abstand zur letzten Zeile
            e.Layout.Override.SummaryFooterSpacingAfter = 0
            e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
            e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

            i2 = Nothing

            ' The sum is added only when band 0 has no summaries yet. Because InitializeLayout
            ' runs again on every rebind, this keeps a second ZSU total from being stacked on the
            ' first.
            If b.Summaries.Count = 0 Then

                i2 = b.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("ZSU"))
                ' Formats the ZSU total with thousands grouping and two decimals. For example,
                ' 1234.5 shows as 1,234.50, using the current culture's separators.
                i2.DisplayFormat = "{0:###,###,##0.00}"
                i2.Appearance.TextHAlign = HAlign.Right
                i2.Appearance.TextVAlign = VAlign.Middle
                i2.Tag = ""
                i2.Appearance.BackColor = FARBE_WIF_H
                i2.Appearance.BorderColor = FARBE_WIF_V

            Else
                i2 = b.Summaries(0)

            End If

        Catch ex As Exception
            ' Any failure is reported through Fehlermeldung, and the handler returns at once, so
            ' the active-row colours, saved layout and translation are not applied.
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' Active-row colours are set only in zebra mode. They are applied to every band in the
        ' layout, not just band 0.
        If ZEBRA_EIN Then

            Try
                For Each band As UltraWinGrid.UltraGridBand In ZEANZ.DisplayLayout.Bands

                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

        End If

        ' A saved user layout is loaded after all the settings above, so whatever it restores is
        ' applied on top of them.
        If ZEANZ.iBSLayoutVerwalten Then ZEANZ.iBSLayoutLaden()

        ' Translation runs last, so it acts on the captions assigned above, including the
        ' type-dependent RSU caption.
        iBSTranslate.iBSTranslateGrid(ZEANZ)

    End Sub
    ''' <summary>
    ''' Resets the entry grid to a fresh, empty sheet. Assigning the new table at the end is what
    ''' triggers ZEANZ_InitializeLayout.
    ''' </summary>
    Private Sub L_INI_ZE()

        ' StartMerker is True from here until the bind has finished, covering the events that the
        ' rebind raises.
        StartMerker = True

        zdatum = Today

        ' Unbinding first and clearing the value lists keeps nothing from the previous sheet
        ' attached to the grid before the new table is set.
        ZEANZ.DataSource = Nothing
        ZEANZ.DisplayLayout.ValueLists.Clear()

        Dim ZETBL As New DataTable

        ' Every column is a String, including the amounts and dates, so the cells hold whatever
        ' text is typed. These keys must match the upper-case names used for VisiblePosition and
        ' the summary in ZEANZ_InitializeLayout.
        ZETBL.Columns.Add("RNR", GetType(String))
        ZETBL.Columns.Add("ZSU", GetType(String))
        ZETBL.Columns.Add("ZDA", GetType(String))
        ZETBL.Columns.Add("AG1", GetType(String))
        ZETBL.Columns.Add("TE1", GetType(String))
        ZETBL.Columns.Add("RSU", GetType(String))
        ZETBL.Columns.Add("KNR", GetType(String))
        ZETBL.Columns.Add("INT", GetType(String))
        ZETBL.Columns.Add("RDA", GetType(String))
        ZETBL.Columns.Add("UST", GetType(String))
        ZETBL.Columns.Add("NET", GetType(String))

        Try
            ' Pre-creates 999 blank rows, so the sheet has a fixed capacity and the user fills
            ' existing rows instead of adding new ones.
            For i = 1 To 999

                Dim r As DataRow = ZETBL.NewRow
                r.Item("RNR") = ""
                r.Item("ZSU") = ""
                ' The date columns start as DBNull rather than "", so the date editor sees no
                ' value. All other columns start as empty strings.
                r.Item("ZDA") = DBNull.Value
                r.Item("AG1") = ""
                r.Item("TE1") = ""
                r.Item("RSU") = ""
                r.Item("KNR") = ""
                r.Item("INT") = ""
                r.Item("RDA") = DBNull.Value
                r.Item("UST") = ""
                r.Item("NET") = ""

                ZETBL.Rows.Add(r)
            Next

            ' Binding happens only after all rows exist, so InitializeLayout runs once on the
            ' complete table.
            ZEANZ.DataSource = ZETBL

        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try

        ' Reached only when the build and bind succeed. The Catch branch exits before this line.
        StartMerker = False

    End Sub

    ''' <summary>
    ''' Handles the tsm_ZEIN menu item. L_HOLE_MW runs before DollarStatus is checked, so any value
    ''' it sets there decides the mode.
    ''' </summary>
    Private Sub tsm_ZEIN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ZEIN.Click

        L_HOLE_MW()

        ' A DollarStatus of 2 passes "O" to L_ZEIN. Every other value, including 0, passes "M".
        If DollarStatus = 2 Then
            L_ZEIN("O")
        Else
            L_ZEIN("M")
        End If

    End Sub

End Class
