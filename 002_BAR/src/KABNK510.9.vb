' Configures the NUANZ grid whenever its layout is initialised and exports the OZANZ grid to
' Excel. NUANZ_InitializeLayout applies general styling, puts every column into one group, and
' shows nine fixed columns in a fixed order while hiding all others. It then highlights rows by
' their PART and KZST values, loads any saved layout and translates the grid. F2_Click writes
' OZANZ to a per-user .xls file and starts Excel, and the exporter raises OZANZ_InitializeColumn
' for each column during that export to set number formats. The shared flag ZEBRA_EIN decides the
' colour scheme in several places, and ASKText and DollarStatus are filled before each
' BAR_Subs.ASK message.
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports GL.iBSTranslate

Partial Class KABNK510
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs each time NUANZ raises InitializeLayout. The status text and Refresh make the message
    ''' paint before the slow setup, and the last lines clear it again.
    ''' </summary>
    Private Sub NUANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles NUANZ.InitializeLayout
        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        Me.Refresh()

        ' With ZEBRA_EIN set, the four POANZ colours go to iBSuGrid_InitFarben. Otherwise solid
        ' cell and row borders are drawn, and each visible column gets the OZANZ foreground and
        ' background colours in its Case branch below.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(NUANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            NUANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            NUANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            NUANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' Only band 0 is configured. Clearing the groups before adding "T1" means a repeated
            ' run starts from no groups, and with LevelCount 1 every column sits in that one
            ' hidden-header group on a single line.
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            band.LevelCount = 1
            band.Groups.Clear()
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            ' ResizeAllColumns scales all columns to fill the grid width, so the widths set below
            ' act as relative sizes rather than exact pixels.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            ' Fills the space below the last data row with empty rows.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            '____________________________________________________________________________________
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            ' Row selectors are switched off just above, so this numbering, header image and
            ' colour only show if row selectors are turned on again.
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            ' Together with Extended row selection below, this allows up to 9999 selected rows at
            ' once.
            e.Layout.Override.MaxSelectedRows = 9999
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always
            '
            'FokusRechteck?
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
            NUANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            NUANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            NUANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            'HotTrack
            NUANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            NUANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
            '
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
            ' A click selects the whole row. The grid stays read-only because every column is set
            ' to Disabled in the loop.
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each col In band.Columns
                ' Disabled cells cannot be edited or entered, so the grid works only as a display
                ' and selection list.
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                '____________________________________________________________________________________
                ' Variable Spalten
                col.Group = band.Groups("T1")
                '____________________________________________________________________________________
                ' Fixe Spalten
                ' Sichtbarkeit und Ueberschrift
                Select Case col.Key.ToLower
                    ' The keys are compared in lower case, so the Case labels match regardless of
                    ' how the data source spells them.
                    Case "droz"
                        ' The DROZ header shows the number of rows in dtKABTL instead of a fixed
                        ' caption. With 42 rows it reads "42", and with 0 rows the "#####" pattern
                        ' produces an empty caption.
                        col.Header.Caption = dtKABTL.Rows.Count.ToString("#####")
                        col.Width = 70
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ' Per-column colours apply only when zebra colouring is off, because they
                        ' would otherwise override the alternating row colours. Every visible
                        ' column repeats this check.
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        ' Among the nine visible columns, only KURZ and ME__ allow row filtering.
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        ' TabStop False, which every visible column repeats, keeps keyboard
                        ' tabbing out of the cells.
                        col.TabStop = False

                    Case "kurz"
                        col.Header.Caption = "Kurztext"
                        col.Width = 150
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        col.Level = 0
                        col.TabStop = False

                    Case "lvme"
                        col.Header.Caption = "LV Menge"
                        col.Width = 60
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.TabStop = False

                    Case "reme"
                        col.Header.Caption = "RE Menge"
                        col.Width = 60
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ' REME and GPNU, and GPEI below, explain their value in the tooltip, while
                        ' the other columns show the right-click hint.
                        col.Header.ToolTipText = "Rechnungsmenge lt. Mengenermittlung"
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.TabStop = False

                    Case "me__"
                        col.Header.Caption = "ME"
                        ' ME__ is the narrowest column at 30 and is left-aligned like the text
                        ' columns, while the quantity and price columns are right-aligned.
                        col.Width = 30
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        col.Level = 0
                        col.TabStop = False

                    Case "epei"
                        col.Header.Caption = "EP Eigen"
                        col.Width = 60
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.TabStop = False

                    Case "gpei"
                        col.Header.Caption = "GP Eigen"
                        col.Width = 60
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.ToolTipText = "GP lt. Mengenermittlung"
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.TabStop = False

                    Case "epnu"
                        col.Header.Caption = "EP NU"
                        col.Width = 60
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.TabStop = False

                    Case "gpnu"
                        col.Header.Caption = "GP NU"
                        col.Width = 60
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.ToolTipText = "GP NU lt. Mengenermittlung"
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                        col.TabStop = False

                    ' Every other column is hidden and removed from the column chooser so the user
                    ' cannot show it again. This includes PART and KZST, which are still read
                    ' below to style the rows.
                    Case Else
                        col.Hidden = True
                        col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select

            Next

            '------------------------------------------------------------------------------------------
            'Und auch sortieren mit GEP Spalten
            Dim iV2 As Int32 = 0
            ' Positions 0 to 8 are given in this order, with iV2 counting up after each line.
            ' Adding a column in the middle shifts every later one by one, and each of these nine
            ' keys must exist in band 0.
            e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = iV2 : iV2 = iV2 + 1
            e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = iV2 : iV2 = iV2 + 1
            e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = iV2 : iV2 = iV2 + 1
            e.Layout.Bands(0).Columns("REME").Header.VisiblePosition = iV2 : iV2 = iV2 + 1
            e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = iV2 : iV2 = iV2 + 1
            e.Layout.Bands(0).Columns("EPEI").Header.VisiblePosition = iV2 : iV2 = iV2 + 1
            e.Layout.Bands(0).Columns("GPEI").Header.VisiblePosition = iV2 : iV2 = iV2 + 1
            e.Layout.Bands(0).Columns("EPNU").Header.VisiblePosition = iV2 : iV2 = iV2 + 1
            e.Layout.Bands(0).Columns("GPNU").Header.VisiblePosition = iV2 : iV2 = iV2 + 1
            '------------------------------------------------------------------------------------------
            Dim rowNU As Infragistics.Win.UltraWinGrid.UltraGridRow
            ' Rows with any text in PART get a peach background on DROZ, LVME, REME, ME__, KURZ
            ' and the hidden PART cell. The price columns keep their normal colour.
            For Each rowNU In NUANZ.Rows
                If iBSStr(rowNU.Cells("PART").Value) <> "" Then
                    rowNU.Cells("DROZ").Appearance.BackColor = Color.PeachPuff
                    rowNU.Cells("LVME").Appearance.BackColor = Color.PeachPuff
                    rowNU.Cells("REME").Appearance.BackColor = Color.PeachPuff
                    rowNU.Cells("ME__").Appearance.BackColor = Color.PeachPuff
                    rowNU.Cells("KURZ").Appearance.BackColor = Color.PeachPuff
                    rowNU.Cells("PART").Appearance.BackColor = Color.PeachPuff
                End If
                ' KZST "T" and "S" make the whole row bold, and "Ü" makes it bold and underlined.
                ' Any other value, including empty, leaves the font unchanged.
                If iBSStr(rowNU.Cells("KZST").Value) = "T" Then
                    rowNU.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                ElseIf iBSStr(rowNU.Cells("KZST").Value) = "S" Then
                    rowNU.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                ElseIf iBSStr(rowNU.Cells("KZST").Value) = "Ü" Then
                    rowNU.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    rowNU.Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True
                End If
            Next

        Catch ex As Exception
            ' On any failure in the setup above, the exception goes to Fehlermeldung and the
            ' method returns. This skips the active-row colours, the saved layout, the translation
            ' and the clearing of the status text.
            Dim SMsg As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try


        ' With zebra colouring on, the active-row colours are set on every band of OZANZ, not of
        ' NUANZ. Setting appAktZeil to Nothing only drops the local reference.
        If ZEBRA_EIN = True Then
            '---------------------------------
            'Farbliche Zeilenhervorhebung
            Try
                Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
                For Each band In OZANZ.DisplayLayout.Bands
                    Dim appAktZeil As Infragistics.Win.UltraWinGrid.UltraGridOverride = band.Override
                    appAktZeil.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    appAktZeil.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    appAktZeil = Nothing
                Next
            Catch ex As Exception
                Dim SMsg As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        '---------------------------------
        'Layout gespeichert? Laden
        If NUANZ.iBSLayoutVerwalten = True Then
            ' Loading runs after all defaults above, so a saved layout overrides them. Translation
            ' follows it, so the captions are translated in either case.
            NUANZ.iBSLayoutLaden()
        End If
        '---------------------------------
        iBSTranslateGrid(NUANZ)

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Exports OZANZ to TMPDIR &amp; user name &amp; ".xls". For example, with TMPDIR "C:\Temp\"
    ''' and user "ABC" the file is "C:\Temp\ABC.xls", so each user has one file that is overwritten
    ''' on every export.
    ''' </summary>
    Private Sub F2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.Click
        Dim XLSName As String = TMPDIR & AppVar.BENUTZER
        Dim TMPXLSName As String = ""
        Cursor.Current = Cursors.WaitCursor

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Every OZANZ cell is set to black on white before the export so the sheet carries no grid
        ' colours. The on-screen grid keeps these colours afterwards because nothing restores
        ' them.
        For Each row In OZANZ.Rows
            Dim cell As Infragistics.Win.UltraWinGrid.UltraGridCell

            For Each cell In row.Cells
                cell.Appearance.ForeColor = Color.Black
                cell.Appearance.BackColor = Color.White
            Next
        Next
        TMPXLSName = XLSName & ".xls"
        Try
            ' An old file is deleted first. If it is locked, for example still open in Excel, the
            ' delete throws, a message is shown, and execution still continues to the export
            ' attempt.
            If System.IO.File.Exists(TMPXLSName) Then System.IO.File.Delete(TMPXLSName)
        Catch ex As Exception
            ' ASKText is built as keyed items: T0–T5 are text lines, B0–B5 are buttons and BI is
            ' set to "F". Only T0 and B0 are filled, which gives a one-line message with an OK
            ' button. DollarStatus is reset to 0 before BAR_Subs.ASK is called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Datei '" & TMPXLSName & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            BAR_Subs.ASK()
        End Try

        Try
            iBS_SetStatusText("Starten von Excel aktiv...[-->" & TMPXLSName & "]")
            Me.Refresh()
            ' Export raises InitializeColumn for each column, handled by OZANZ_InitializeColumn
            ' below, before the file is written. The path is wrapped in quotes so Excel receives
            ' it as one argument even when it contains spaces.
            UltraGridExcelExporter.Export(OZANZ, TMPXLSName)
            System.Diagnostics.Process.Start("excel.exe", """" & TMPXLSName & """")
        Catch ex2 As Exception
            ' A failure in the export or in starting Excel shows the same one-button message as
            ' the delete failure above.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Datei '" & TMPXLSName & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            BAR_Subs.ASK()
        End Try
    End Sub

    ''' <summary>
    ''' Key matching is done in upper case, so the column key's spelling does not matter. Columns
    ''' not listed keep the exporter's default format.
    ''' </summary>
    Private Sub OZANZ_InitializeColumn(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.InitializeColumnEventArgs) Handles UltraGridExcelExporter.InitializeColumn
        Try
            If e.Column.Key.ToUpper.Equals("LVME") = True Then
                ' Quantity columns get three decimals, STDV gets four, and the price and amount
                ' columns get two. The patterns use "," for thousands and "." before the decimals.
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper.Equals("REME") = True Then
                ' REME, LEME and GSME use the same three-decimal quantity pattern as LVME.
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper.Equals("LEME") = True Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper.Equals("GSME") = True Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper.Equals("STDV") = True Then
                ' Only STDV uses four decimals.
                e.ExcelFormatStr = "###,###,##0.0000"
            ElseIf e.Column.Key.ToUpper.Equals("LVST") = True Then
                ' LVST, GSST, DIST and the four EP columns below all share the two-decimal
                ' pattern.
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper.Equals("GSST") = True Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper.Equals("DIST") = True Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper.Equals("EP__") = True Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper.Equals("LVEP") = True Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper.Equals("GSEP") = True Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper.Equals("DIEP") = True Then
                e.ExcelFormatStr = "###,###,##0.00"
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
