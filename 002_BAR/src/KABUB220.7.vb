' Configures the KAANZ grid when Infragistics raises its InitializeLayout event and loads two sets
' of settings from ODBC tables over the shared connection cnnPGMKAIBS. The grid handler styles the
' grid and shows five columns (number, description, net, BGK percent, BGK amount) in a fixed
' order. It hides every other column, adds footer sums for net and BGK amount, and tints rows with
' a negative net value. It then loads a saved layout and translates the grid. L_HOLE_BA builds the
' project's file path in BAUAKTE_PROJEKT from table KABPRZ, and L_HOLE_VL fills vorlage1 to
' vorlage3 from the current user's KAVOR row.
Imports System.Data
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports GL
Imports Infragistics.Win.UltraWinGrid


Partial Class KABUB220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs each time the grid builds its layout for bound data. Styling comes first, then columns
    ''' and summaries, and the saved user layout is loaded last so that it can override these
    ''' defaults.
    ''' </summary>
    Private Sub KAANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KAANZ.InitializeLayout
        ' With zebra mode on, iBSuGrid_InitFarben sets alternating row colours from the POANZ
        ' colour pairs. Otherwise the grid gets solid borders, and each visible column below gets
        ' the fixed TLANZ colours instead.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(KAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            With KAANZ.DisplayLayout
                .Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                .Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End With
        End If

        ' Any exception in this block goes to GL.Fehlermeldung and leaves the handler. That also
        ' skips the active-row colours, the negative-row tint, layout loading and translation
        ' further down.
        Try
            ' One band-level group "T1" on a single level holds every column, which the loop below
            ' assigns. Its header is hidden so the group does not add a second header row.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With

            e.Layout.GroupByBox.Hidden = True
            ' ResizeAllColumns scales the columns to fill the grid width, so the widths set below
            ' (15, 50, 40, 30, 40) act as relative sizes.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            ' Every column gets Activation.ActivateOnly below, so a click activates the cell and
            ' selects its text but does not allow editing.
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' Only one row can be selected at a time.
            e.Layout.Override.MaxSelectedRows = 1

            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnActiveCellBase

            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

            KAANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            KAANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            KAANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            KAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            KAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            'Formatierung Tag
            Dim TAG As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
            Dim MASCHINEN As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing

            Dim SPALTPOS As Int32


            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand

            Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
            band = e.Layout.Bands(0)

            ' Keys are compared in lower case, so a column keyed "NUMMER" or "nummer" matches the
            ' "nummer" case.
            Dim ColEnum As ColumnEnumerator = band.Columns.GetEnumerator()
            Do While (ColEnum.MoveNext() = True)
                column = ColEnum.Current

                With column

                    ' This is the default for every column, hidden ones included. The visible
                    ' cases repeat it.
                    .CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly

                    'OHNE GROUP KEIN UMBESTIGEN DER REIHENFOLGE (NUR MIT AKTUELLER .NET VERSION EIN WEITERES UPDATE IST VOLLENDUNG)
                    .Group = band.Groups("T1")

                    Select Case .Key.ToLower

                        Case "nummer"
                            .Header.Caption = "KA"
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            .Header.Appearance.BackColor = HeaderFarbe
                            .Width = 15
                            .CellActivation = Activation.ActivateOnly
                            .CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = TLANZ_FARBE_V
                                .CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            .Level = 0
                            .TabStop = False
                        Case "kbez"
                            .Header.Caption = "Bezeichnung"
                            .Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .Width = 50
                            .CellActivation = Activation.ActivateOnly
                            .CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = TLANZ_FARBE_V
                                .CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            .Level = 0
                            .TabStop = False
                        Case "kos"
                            .Header.Caption = "Netto €"
                            .Header.ToolTipText = "Nettobetrag dieser Kostenart"
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            .Header.Appearance.BackColor = HeaderFarbe
                            .Width = 40
                            .CellActivation = Activation.ActivateOnly
                            .CellAppearance.TextHAlign = HAlign.Right
                            ' N2 shows two decimals with group separators, for example 1234.5 as
                            ' 1,234.50 depending on culture. The mask allows a sign, up to nine
                            ' integer digits and two decimals.
                            .Format = "N2"
                            .MaskInput = "-nnn,nnn,nnn.nn"
                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = TLANZ_FARBE_V
                                .CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            .Level = 0
                            .TabStop = False
                        Case "bgp"
                            .Header.Caption = "BGK %"
                            .Header.ToolTipText = "BGL Satz dieser Kostenart in %"
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            .Header.Appearance.BackColor = HeaderFarbe
                            .Width = 30
                            .CellActivation = Activation.ActivateOnly
                            .CellAppearance.TextHAlign = HAlign.Right
                            .Format = "N2"
                            .MaskInput = "-nnn,nnn,nnn.nn"
                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = TLANZ_FARBE_V
                                .CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            .Level = 0
                            .TabStop = False
                        Case "bgb"
                            .Header.Caption = "BGK €"
                            .Header.ToolTipText = "BGL Satz dieser Kostenart in €"
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            .Header.Appearance.BackColor = HeaderFarbe
                            .Width = 40
                            .CellActivation = Activation.ActivateOnly
                            .CellAppearance.TextHAlign = HAlign.Right
                            .Format = "N2"
                            .MaskInput = "-nnn,nnn,nnn.nn"
                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = TLANZ_FARBE_V
                                .CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            .Level = 0
                            .TabStop = False

                        ' All other columns from the data source are hidden and left out of the
                        ' column chooser, so the user cannot show them again from the row-selector
                        ' header button.
                        Case Else
                            .Hidden = True
                            .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                End With

            Loop

            ' Fixes the visible order NUMMER, KBEZ, KOS, BGP, BGB at positions 0 to 4. These keys
            ' are looked up in upper case, while the loop above matched them in lower case.
            SPALTPOS = 0
            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = SPALTPOS
            SPALTPOS = SPALTPOS + 1
            e.Layout.Bands(0).Columns("KBEZ").Header.VisiblePosition = SPALTPOS
            SPALTPOS = SPALTPOS + 1
            e.Layout.Bands(0).Columns("KOS").Header.VisiblePosition = SPALTPOS
            SPALTPOS = SPALTPOS + 1
            e.Layout.Bands(0).Columns("BGP").Header.VisiblePosition = SPALTPOS
            SPALTPOS = SPALTPOS + 1
            e.Layout.Bands(0).Columns("BGB").Header.VisiblePosition = SPALTPOS
            SPALTPOS = SPALTPOS + 1


            ' Sums are pinned to a footer at the bottom without a caption row and take their
            ' colours from the FARBE_WIF pair.
            With e.Layout.Override
                .SummaryDisplayArea = SummaryDisplayAreas.BottomFixed
                .SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
                .SummaryFooterSpacingAfter = 0
                .SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                .SummaryFooterAppearance.BackColor = FARBE_WIF_H
            End With


            ' When the band already has summaries, none are added, so repeated layout
            ' initialisation does not stack duplicate footer sums.
            If band.Summaries.Count = 0 Then

                ' Footer total of the net column KOS. For example, rows of 100.00 and -20.50 show
                ' 79.50. The format always shows at least one integer digit and two decimals.
                TAG = band.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KOS"))
                TAG.DisplayFormat = "{0:###,###,##0.00}"
                TAG.Appearance.TextHAlign = HAlign.Right
                TAG.Appearance.TextVAlign = VAlign.Middle
                ' The Tag holds only a text label. What the footer shows comes from DisplayFormat.
                TAG.Tag = "Summe Netto €"
                TAG.Appearance.BackColor = FARBE_WIF_H
                TAG.Appearance.BorderColor = FARBE_WIF_V

                ' Second footer total, over the BGK amount column BGB, formatted like the net
                ' total.
                MASCHINEN = band.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("BGB"))
                MASCHINEN.DisplayFormat = "{0:###,###,##0.00}"
                MASCHINEN.Appearance.TextHAlign = HAlign.Right
                MASCHINEN.Appearance.TextVAlign = VAlign.Middle
                MASCHINEN.Tag = "Summe BGK €"
                MASCHINEN.Appearance.BackColor = FARBE_WIF_H
                MASCHINEN.Appearance.BorderColor = FARBE_WIF_V


            Else
                TAG = band.Summaries(0)
                MASCHINEN = band.Summaries(0)
            End If

        Catch ex As Exception
            ' The error is passed to GL.Fehlermeldung with a fresh stack trace and an empty unit
            ' name, and the handler then stops.
            Dim strUnit As String = ""
            Dim Fehler = New GL.Fehlermeldung(New StackTrace, ex, False, strUnit)
            Return
        End Try


        'Wechselnde Farben in den Zeilen / Zebra
        If ZEBRA_EIN Then

            Try
                Dim LAY_BAND As UltraGridBand
                ' Sets the active-row colours on every band of the layout, although only band 0 is
                ' configured above.
                For Each LAY_BAND In e.Layout.Bands
                    With LAY_BAND.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim strUnit As String = ""
                Dim Fehler = New GL.Fehlermeldung(New StackTrace, ex, False, strUnit)
                Return

            End Try

        End If

        Dim row As UltraGridRow

        ' Walks the rows present at layout time only. Rows whose KOS value, converted by iBSDec,
        ' is below zero get a light pink background, for example -20.50. Zero and positive values
        ' keep the default colour.
        For Each row In KAANZ.Rows

            If iBSDec(row.Cells("KOS").Value) < 0 Then
                row.Appearance.BackColor = Color.LightPink
            End If

        Next

        ' Set after the row tint, so the active cell is shown in azure even on a pink row.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure

        ' The saved layout is applied only when layout management is enabled for the grid.
        ' Translation runs afterwards, in both cases.
        If KAANZ.iBSLayoutVerwalten = True Then KAANZ.iBSLayoutLaden()
        iBSTranslateGrid(KAANZ)

    End Sub

    ''' <summary>
    ''' Builds BAUAKTE_PROJEKT from the base path BAUAKTE, the project's "BAUAKTE" entry in KABPRZ
    ''' and an optional BAUAKTE_PR. For example, "Akten", "P1234" and "Plan" give
    ''' "Akten\P1234\Plan".
    ''' </summary>
    Private Sub L_HOLE_BA()

        ' Without a base path the method returns before the reset below, so BAUAKTE_PROJEKT keeps
        ' its previous value.
        If BAUAKTE = "" Then
            Return
        End If

        ' Cleared first, so every later early return or error leaves the path empty rather than
        ' stale.
        BAUAKTE_PROJEKT = ""

        Dim BAUAKTE_PROJEKT_BEZ As String = ""

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        '+++++++++++++++++++++++++++++++++++++++++++
        'Parameterdaten aus *** ZUSATZFELDER **** holen
        '+++++++++++++++++++++++++++++++++++++++++++++

        Try

            ' ODBC binds the "?" placeholders by position, so the parameters must be added in SQL
            ' order, FIRMA then PROJEKT.
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = cmd
            ' A new table on each call keeps rows from an earlier project from mixing into this
            ' result.
            dtKABPRZ = New Data.DataTable
            daKABPRZ.Fill(dtKABPRZ)

            If dtKABPRZ.Rows.Count = 0 Then
                Return
            End If

            ' Only the first matching row is used. GetItemID receives its DATEN field and the key
            ' "BAUAKTE", and iBSStr converts the result to a string.
            BAUAKTE_PROJEKT_BEZ = iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE"))

            ' An entry shorter than four characters, such as "P12", counts as no entry, so the
            ' path stays empty.
            If BAUAKTE_PROJEKT_BEZ.Length < 4 Then
                Return
            End If

            ' A blank BAUAKTE_PR gives a two-part path. Otherwise BAUAKTE_PR is appended as a
            ' third segment.
            If iBSStr(BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAUAKTE + "\" + BAUAKTE_PROJEKT_BEZ
            Else
                BAUAKTE_PROJEKT = BAUAKTE + "\" + BAUAKTE_PROJEKT_BEZ + "\" + BAUAKTE_PR
            End If


        Catch ex As Exception
            Dim strUnit As String = ""
            Dim Fehler = New GL.Fehlermeldung(New StackTrace, ex, False, strUnit)
            Return
        Finally
            ' Disposes the command after success, after the early returns and after an error.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Reads the KAVOR row for program "PRVOR" and the current user from AppVar.BENUTZER. From its
    ''' DRVOR field it takes the entries VOR_1 to VOR_3 into vorlage1 to vorlage3.
    ''' </summary>
    Private Sub L_HOLE_VL()

        Dim SucheString As String

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        '+++++++++++++++++++++++++++++++++++++++++++
        'Parameterdaten aus DRVOR holen
        '+++++++++++++++++++++++++++++++++++++++++++++

        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "PRVOR"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd
            ' dtKAVOR is a shared table, so its old rows are removed before filling it again.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' With no rows found, the method returns and vorlage1 to vorlage3 keep their previous
            ' values.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Return
            End If
            SucheString = ""
            ' Only the first row is read. Its DRVOR value is the source for all three entries.
            SucheString = dtKAVOR.Rows(0).Item("DRVOR")

            vorlage1 = iBSStr(GetItemID(SucheString, "VOR_1"))
            vorlage2 = iBSStr(GetItemID(SucheString, "VOR_2"))
            vorlage3 = iBSStr(GetItemID(SucheString, "VOR_3"))

        Catch ex As Exception
            ' Unlike the other handlers here, errors are dropped without a message. Vorlage fields
            ' that were already assigned before the error keep their new values.
            Return
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Sub
End Class
