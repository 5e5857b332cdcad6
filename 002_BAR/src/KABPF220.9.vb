' Sets up and drives the position-factor display grid DRANZ and the menu and toolbar actions
' around it. The layout handler fixes nine visible columns in a set order and hides all others. It
' takes colours, font size and a sum footer from the form's shared settings and menu state, then
' applies any saved user layout and the translation. The info handler reads the global settings
' row over ODBC to build PROGRAMM_INFO before it opens the non-modal ANZINFO window. The print
' button disables this form while the KAL250 dialog is open, and the remaining handlers mostly
' reopen option menus.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports System.Data.Odbc

Partial Friend Class KABPF220
    Inherits CYLARIA.ENTW.iBS.iBSForm
    'NEU Bearbeitung Positionsfaktoren

    Private Sub DRANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout
        ' Any exception in this block ends the handler at once, so neither the saved layout below
        ' is loaded nor the grid translated.
        Try

            Dim dran As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
            ' The grid that raised the event is used through the iBSuGrid type, so this handler
            ' expects to be attached only to grids of that type.
            dran = sender
            Dim BND As Infragistics.Win.UltraWinGrid.UltraGridBand = dran.DisplayLayout.Bands(0)

            BND.ColHeadersVisible = True
            BND.Header.Appearance.FontData.Bold = DefaultableBoolean.True
            BND.Header.Appearance.FontData.Underline = DefaultableBoolean.True

            'Farben laden; Layout Band definieren 
            BND.Layout.Appearance.ForeColor = TLANZ_FARBE_V
            BND.Layout.Appearance.BackColor = TLANZ_FARBE_H
            ' Groups are cleared before T1 is added, so when the layout is initialised again the
            ' band does not collect duplicate groups. The group header is hidden, so T1 only holds
            ' the columns together.
            BND.Groups.Clear()

            BND.Groups.Add("T1")
            BND.GroupHeadersVisible = False
            BND.GroupHeaderLines = 1

            e.Layout.EmptyRowSettings.ShowEmptyRows = False 'Leerzeilen ausblenden
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = False
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False

            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.None
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver

            e.Layout.Override.AllowAddNew = AllowAddNew.No
            e.Layout.Override.AllowDelete = DefaultableBoolean.False

            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle

            e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText

            e.Layout.Override.RowSelectors = DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None


            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

            ' Users can select a single cell or a single row, but never whole columns.
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single

            'keine Expand-Button neben den Zeilen (entsteht bei Layout-Wechsel Banded - Non Banded)
            e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.Never

            'GroupBox ausblenden
            e.Layout.GroupByBox.Hidden = True

            'Zeilenfarben festlegen
            e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H

            e.Layout.BorderStyle = UIElementBorderStyle.TwoColor


            e.Layout.BorderStyle = UIElementBorderStyle.Solid

            e.Layout.Override.MaxSelectedRows = 0

            e.Layout.Bands(0).Override.HeaderPlacement = HeaderPlacement.FixedOnTop

            e.Layout.EmptyRowSettings.ShowEmptyRows = False

            dranz.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            dranz.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            dranz.AllowDrop = False


            ' Row height comes from dranz_zh. The cell font size follows the first checked entry
            ' among the 9 to 12 point menu items and falls back to 8 points when none is checked.
            dranz.DisplayLayout.Override.DefaultRowHeight = dranz_zh
            If tsm_09.Checked = True Then
                dranz.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                dranz.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                dranz.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                dranz.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                dranz.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            ' spa counts up the visible positions, and summe holds the sum footer of column GP__.
            Dim spa As Integer
            Dim summe As SummarySettings

            ' Every column is first made read-only, and then only the nine known keys get captions
            ' and formats. Keys are compared in lower case, so the spelling case of the
            ' data-source column names does not matter here.
            For Each column As UltraGridColumn In BND.Columns
                column.CellActivation = Activation.Disabled

                Select Case column.Key.ToLower
                    ' Text columns (OZ, ME, Kurztext, Art) all follow the same pattern:
                    ' left-aligned header and cells, fixed width, no row filter, and a place in
                    ' group T1.
                    Case "droz"
                        column.Header.Caption = "OZ"
                        column.Width = 80
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellActivation = Activation.Disabled
                        column.CellClickAction = CellClickAction.EditAndSelectText
                        ' With zebra rows switched off, each column gets the fixed display
                        ' colours. With zebra rows on, the colours are applied after the loop
                        ' instead.
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Group = BND.Groups("T1")

                    ' Amount columns (LV Menge, EP Kalk., EP Neu, GP Neu) show two decimals and
                    ' are right-aligned. For example, 1234.5 is shown as 1234.50 with the
                    ' culture's separators. The mask accepts a minus sign, up to nine integer
                    ' digits and three decimals.
                    Case "lvme"
                        column.Header.Caption = "LV Menge"
                        column.Header.ToolTipText = ""
                        column.Header.Appearance.TextHAlign = HAlign.Right
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 80
                        column.SortIndicator = SortIndicator.Disabled
                        column.Format = "N2"
                        column.MaskInput = "-nnn,nnn,nnn.nnn"
                        column.CellActivation = Activation.Disabled
                        column.CellClickAction = CellClickAction.EditAndSelectText
                        column.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.SortIndicator = SortIndicator.Disabled
                        column.Group = BND.Groups("T1")

                    Case "me__"
                        column.Header.Caption = "ME"
                        column.Width = 30
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellActivation = Activation.Disabled
                        column.CellClickAction = CellClickAction.EditAndSelectText
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Group = BND.Groups("T1")

                    Case "kurz"
                        column.Header.Caption = "Kurztext"
                        column.Width = 150
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellActivation = Activation.Disabled
                        column.CellClickAction = CellClickAction.EditAndSelectText
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Group = BND.Groups("T1")

                    Case "epk_"
                        column.Header.Caption = "EP Kalk. €"
                        column.Header.ToolTipText = ""
                        column.Header.Appearance.TextHAlign = HAlign.Right
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 80
                        column.SortIndicator = SortIndicator.Disabled
                        column.Format = "N2"
                        column.MaskInput = "-nnn,nnn,nnn.nnn"
                        column.CellActivation = Activation.Disabled
                        column.CellClickAction = CellClickAction.EditAndSelectText
                        column.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.SortIndicator = SortIndicator.Disabled
                        column.Group = BND.Groups("T1")

                    ' The factor column shows six decimals, so 1.05 is shown as 1.050000. Its mask
                    ' allows three integer digits and six decimals, with no minus sign.
                    Case "fak_"
                        column.Header.Caption = "Faktor"
                        column.Header.ToolTipText = ""
                        column.Header.Appearance.TextHAlign = HAlign.Right
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 60
                        column.SortIndicator = SortIndicator.Disabled
                        column.Format = "N6"
                        column.MaskInput = "nnn.nnnnnn"
                        column.CellActivation = Activation.Disabled
                        column.CellClickAction = CellClickAction.EditAndSelectText
                        column.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.SortIndicator = SortIndicator.Disabled
                        column.Group = BND.Groups("T1")

                    Case "epz_"
                        column.Header.Caption = "EP Neu €"
                        column.Header.ToolTipText = ""
                        column.Header.Appearance.TextHAlign = HAlign.Right
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 80
                        column.SortIndicator = SortIndicator.Disabled
                        column.Format = "N2"
                        column.MaskInput = "-nnn,nnn,nnn.nnn"
                        column.CellActivation = Activation.Disabled
                        column.CellClickAction = CellClickAction.EditAndSelectText
                        column.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.SortIndicator = SortIndicator.Disabled
                        column.Group = BND.Groups("T1")

                    Case "gp__"
                        column.Header.Caption = "GP Neu €"
                        column.Header.ToolTipText = ""
                        column.Header.Appearance.TextHAlign = HAlign.Right
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 80
                        column.SortIndicator = SortIndicator.Disabled
                        column.Format = "N2"
                        column.MaskInput = "-nnn,nnn,nnn.nnn"
                        column.CellActivation = Activation.Disabled
                        column.CellClickAction = CellClickAction.EditAndSelectText
                        column.CellAppearance.TextHAlign = HAlign.Right
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.SortIndicator = SortIndicator.Disabled
                        column.Group = BND.Groups("T1")

                    Case "nep_"
                        column.Header.Caption = "Art"
                        column.Width = 30
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellActivation = Activation.Disabled
                        column.CellClickAction = CellClickAction.EditAndSelectText
                        If ZEBRA_EIN = False Then
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Group = BND.Groups("T1")

                    ' Every column whose key is not one of the nine above stays in the data but is
                    ' never shown.
                    Case Else
                        column.Hidden = True
                End Select

            Next
            'Default Column position
            spa = 0
            ' The nine columns get fixed positions 0 to 8 in this order. Because these key lookups
            ' use the exact names, all nine columns are expected in the bound data.
            BND.Columns("DROZ").Header.VisiblePosition = spa
            spa += 1
            BND.Columns("LVME").Header.VisiblePosition = spa
            spa += 1
            BND.Columns("ME__").Header.VisiblePosition = spa
            spa += 1
            BND.Columns("KURZ").Header.VisiblePosition = spa
            spa += 1
            BND.Columns("EPK_").Header.VisiblePosition = spa
            spa += 1
            BND.Columns("FAK_").Header.VisiblePosition = spa
            spa += 1
            BND.Columns("EPZ_").Header.VisiblePosition = spa
            spa += 1
            BND.Columns("GP__").Header.VisiblePosition = spa
            spa += 1
            BND.Columns("NEP_").Header.VisiblePosition = spa
            spa += 1

            ' With zebra rows on, iBSuGrid_InitFarben gets the two colour pairs for alternating
            ' rows. Otherwise, solid cell and row borders keep the plain single-colour look.
            If ZEBRA_EIN = True Then
                iBSuGrid_InitFarben(dran, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
            Else
                dran.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                dran.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                dran.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
            End If

            ' The sums appear in a footer under the rows, without a caption and with the WIF
            ' colours.
            e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
            e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
            e.Layout.Override.SummaryFooterSpacingAfter = 0

            e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
            e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H


            'für Summen
            summe = Nothing
            ' A sum of GP__ is added only when the band has no summaries yet, so a repeated layout
            ' initialisation does not add a second footer sum. Otherwise the existing first
            ' summary is reused.
            If BND.Summaries.Count = 0 Then
                summe = BND.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("GP__"))
                ' The format groups thousands and keeps two decimals, so a sum of 12345.6 shows as
                ' 12,345.60 with the culture's separators.
                summe.DisplayFormat = "{0:###,###,##0.00}"
                summe.Appearance.TextHAlign = HAlign.Right
                summe.Appearance.TextVAlign = VAlign.Middle
                summe.Tag = ""
                summe.Appearance.BackColor = FARBE_WIF_H
            Else
                summe = BND.Summaries(0)
            End If


        Catch ex As Exception
            Exit Sub
        End Try

        ' The saved user layout is loaded only after the default settings above, so it can
        ' override widths and positions when layout management is switched on for this grid.
        If DRANZ.iBSLayoutVerwalten = True Then
            DRANZ.iBSLayoutLaden()
        End If
        ' Translation runs last, so it applies to the captions set above and to those from the
        ' loaded layout.
        iBSTranslate.iBSTranslateGrid(DRANZ)
    End Sub


    ''' <summary>
    ''' An exception while reading the settings is reported with a message, and the info window
    ''' below then does not open.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        ' The command is created outside the Try block, so the Finally block can dispose it
        ' whether or not the query fails.
        Dim cmdVERZ As New OdbcCommand
        cmdVERZ.Parameters.Clear()
        Try
            cmdVERZ.Connection = cnnPGMKAIBS
            ' The ODBC placeholders are filled by position, so the order in which the parameters
            ' are added must match PROGRAMM first and BENUTZER second.
            cmdVERZ.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdVERZ.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdVERZ.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmdVERZ.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdVERZ
            ' Fill adds rows to the table, so the table is cleared first to keep rows from an
            ' earlier call from mixing with the new result.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim MODVERZ As String = ""

            ' When no global settings row exists, a message box is built from numbered text and
            ' button items. Only the first text and the OK button are filled in.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""

                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                ' The ASK dialog shows the prepared text, and the handler then ends without
                ' opening the info window.
                ASK()
                Exit Sub
            Else
                ' Only the first returned row is used, and its DRVOR column holds the item string
                ' that is read below.
                MODVERZ = dtKAVOR.Rows(0)("DRVOR")
            End If
            ' The INFO item of that string is trimmed, and "\Positionsfaktoren" is appended. An
            ' item value of " D:\INFO " gives "D:\INFO\Positionsfaktoren".
            PROGRAMM_INFO = iBSStr(GetItemID(MODVERZ, "INFO")).Trim & "\" & "Positionsfaktoren"
        Catch ex As System.Exception
            Dim FM As GL.Fehlermeldung
            Dim st As New StackTrace(True)
            FM = New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            ' The command is disposed on every path, including the early exit after the message
            ' and the exception path.
            If Not cmdVERZ Is Nothing Then
                cmdVERZ.Dispose()
            End If
        End Try
        ' The info window is owned by this form, so WinForms keeps it above this form and closes
        ' it together with it. It opens non-modal, with this form's title and its own taskbar
        ' entry.
        Dim info As New ANZINFO
        Me.AddOwnedForm(info)

        info.ShowInTaskbar = True
        info.Text = Me.Text
        Try
            info.Show()
            info.Activate()
        Catch ex As System.Exception
            Dim FM As GL.Fehlermeldung
            Dim st As New StackTrace(True)
            FM = New GL.Fehlermeldung(st, ex, False)
        Finally

        End Try
    End Sub


    Private Sub tsm_FAVI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        ' The click is passed on unchanged to KAS111_FASTVIEWER_CLIENT.
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        ' After the click closes the menu, the options menu and then its EXART submenu are opened
        ' again, so the user can keep choosing. The parent has to be shown before the child
        ' dropdown.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        ' Same reopening of the options and EXART menus as for the Excel entry.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is set, a change of the checked state is ignored, and L_SCHRIST is not
        ' run.
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        ' The options menu is reopened so further options can be set without navigating again.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsb_DRUCKEN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_DRUCKEN.Click
        ' The wait cursor covers the time it takes to create the print dialog.
        Cursor.Current = Cursors.WaitCursor
        Dim KAL250 As New KAL250
        KAL250.ShowInTaskbar = False
        Try
            ' This form stays disabled while the modal dialog is open. The Finally block enables
            ' it again even when the dialog throws.
            Me.Enabled = False
            KAL250.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' by hand.
            KAL250.Dispose()
        Catch ex As System.Exception
            Dim FM As GL.Fehlermeldung
            Dim st As New StackTrace(True)
            FM = New GL.Fehlermeldung(st, ex, False)
        Finally
            Me.Enabled = True
        End Try
        ' Focus returns to SUMME_SOL after the dialog, whether printing succeeded or failed.
        SUMME_SOL.Focus()
    End Sub
End Class
