' Part of the KABPU220 form. It sets up the DRANZ grid when the grid lays itself out: band 0 gets
' ten captioned, read-only columns in a fixed order and every other column is hidden. Colours come
' either from per-column settings or from iBSuGrid_InitFarben, depending on BAR_Global.ZEBRA_EIN,
' and the cell font size comes from whichever tsm_09…tsm_12 menu item is checked. After that the
' handler loads any managed layout and translates the grid. The INFO menu item reads the global
' settings row from KAVOR through the form-level dtKAVOR/daKAVOR, builds PROGRAMM_INFO and then
' opens an owned ANZINFO window. The remaining handlers reopen option submenus after a click and
' restyle the B_FONT, F7 and F8 buttons while the mouse is over them.
Option Strict Off
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports GL

Partial Friend Class KABPU220
	Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Everything up to the column colours runs inside one Try. Any exception leaves through the
    ''' Catch with Exit Sub, so the steps after End Try (iBSLayoutLaden and iBSTranslateGrid) run
    ''' only when the whole layout code succeeded. The grid can then be left partly configured and
    ''' untranslated.
    ''' </summary>
    Private Sub DRANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout
        Try
            Dim grid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
            ' CType throws if sender is not an iBSuGrid. That throw lands in the Catch, so nothing
            ' further is configured.
            grid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
            ' Only band 0 is configured here. Any child band keeps its default settings.
            Dim band0 As Infragistics.Win.UltraWinGrid.UltraGridBand = grid.DisplayLayout.Bands(0)

            band0.ColHeadersVisible = True
            band0.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            band0.Header.Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True
            band0.Layout.Appearance.ForeColor = BAR_Global.TLANZ_FARBE_V
            band0.Layout.Appearance.BackColor = BAR_Global.TLANZ_FARBE_H
            ' The groups are cleared and one group "T1" is added each time this event runs, so
            ' every visible column assigned below lands in that single group. Its header is
            ' hidden, so it shows no caption row above the columns.
            band0.Groups.Clear()
            band0.Groups.Add("T1")
            band0.GroupHeadersVisible = False
            band0.GroupHeaderLines = 1

            e.Layout.EmptyRowSettings.ShowEmptyRows = False
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = False
            ' ResizeAllColumns stretches or shrinks all columns to fill the grid's width. The
            ' Width values set per column below therefore act as proportions rather than exact
            ' pixel sizes.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnDisplay
            e.Layout.GroupByBox.Hidden = True
            ' These assignments come after the Silver border colours set a few lines earlier and
            ' replace them, so row and cell borders end up in TLANZ_FARBE_H.
            e.Layout.Override.RowAppearance.BorderColor = BAR_Global.TLANZ_FARBE_H
            e.Layout.Override.CellAppearance.BorderColor = BAR_Global.TLANZ_FARBE_H

            e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Etched
            ' The second BorderStyle assignment overrides the first, so the grid border ends up
            ' Solid.
            e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid

            e.Layout.Override.MaxSelectedRows = 0

            e.Layout.Bands(0).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.FixedOnTop

            e.Layout.EmptyRowSettings.ShowEmptyRows = False

            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
            DRANZ.AllowDrop = False

            ' The row height comes from the form field dranz_zh rather than a fixed number.
            DRANZ.DisplayLayout.Override.DefaultRowHeight = dranz_zh

            ' The menu items are tested in order 9, 10, 11, 12 and the first checked one wins. If
            ' both tsm_10 and tsm_12 are checked, the size is 10. If none is checked, the size
            ' falls back to 8 points.
            If tsm_09.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            Dim Col As Integer = 0

            For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In band0.Columns
                ' Every column is made read-only first, including those that the Case Else branch
                ' hides below.
                Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

                ' The key is lower-cased before matching, so a data column named "DrOz" or "DROZ"
                ' still hits the "droz" branch.
                Select Case Column.Key.ToLower
                    ' Text columns such as this one are left-aligned in both header and cell.
                    ' Clicking a cell selects the whole row because CellClickAction is RowSelect.
                    Case "droz"
                        Column.Header.Caption = "OZ"
                        Column.Width = 80
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        Column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        ' When ZEBRA_EIN is False each column gets the fixed TLANZ colours. When
                        ' it is True they are left unset here, and alternating colours are applied
                        ' by iBSuGrid_InitFarben at the end.
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Group = band0.Groups("T1")

                    ' Numeric columns share one pattern: right-aligned, sorting indicator
                    ' disabled, Format "N2". With "N2" the value 1234.5 is displayed with two
                    ' decimals and group separators under the current culture, for example
                    ' 1.234,50 under a German culture.
                    Case "lvme"
                        Column.Header.Caption = "LV Menge"
                        Column.Header.ToolTipText = ""
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Column.Width = 80
                        Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        Column.Format = "N2"
                        Column.MaskInput = "-nnn,nnn,nnn.nnn"
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        Column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ' Level 0 puts the column on the first row of the group's layout, so all
                        ' columns of group T1 sit side by side on a single line.
                        Column.Level = 0
                        Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        Column.Group = band0.Groups("T1")

                    Case "me__"
                        Column.Header.Caption = "ME"
                        Column.Width = 30
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        Column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Group = band0.Groups("T1")

                    Case "kurz"
                        Column.Header.Caption = "Kurztext"
                        Column.Width = 150
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        Column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Group = band0.Groups("T1")

                    ' The EP/GP column pairs (Kalk., Abgabe, Neu) repeat the numeric pattern of LV
                    ' Menge. Only caption and key differ.
                    Case "ep__"
                        Column.Header.Caption = "EP Kalk. €"
                        Column.Header.ToolTipText = ""
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Column.Width = 80
                        Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        Column.Format = "N2"
                        Column.MaskInput = "-nnn,nnn,nnn.nnn"
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        Column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Level = 0
                        Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        Column.Group = band0.Groups("T1")

                    Case "gp__"
                        Column.Header.Caption = "GP Kalk. €"
                        Column.Header.ToolTipText = ""
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Column.Width = 80
                        Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        Column.Format = "N2"
                        Column.MaskInput = "-nnn,nnn,nnn.nnn"
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        Column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Level = 0
                        Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        Column.Group = band0.Groups("T1")

                    ' "fak_" is treated as text, not a number: it is left-aligned and has no
                    ' Format or mask.
                    Case "fak_"
                        Column.Header.Caption = "Ansatz"
                        Column.Width = 100
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        Column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Group = band0.Groups("T1")

                    Case "gpab"
                        Column.Header.Caption = "Abgabe €"
                        Column.Header.ToolTipText = ""
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Column.Width = 80
                        Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        Column.Format = "N2"
                        Column.MaskInput = "-nnn,nnn,nnn.nnn"
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        Column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Level = 0
                        Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        Column.Group = band0.Groups("T1")

                    Case "epn_"
                        Column.Header.Caption = "EP Neu €"
                        Column.Header.ToolTipText = ""
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Column.Width = 80
                        Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        Column.Format = "N2"
                        Column.MaskInput = "-nnn,nnn,nnn.nnn"
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        Column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Level = 0
                        Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        Column.Group = band0.Groups("T1")

                    Case "gpn_"
                        Column.Header.Caption = "GP Neu €"
                        Column.Header.ToolTipText = ""
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Column.Width = 80
                        Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        Column.Format = "N2"
                        Column.MaskInput = "-nnn,nnn,nnn.nnn"
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        Column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Level = 0
                        Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        Column.Group = band0.Groups("T1")

                    ' Any column of the data source not named above is hidden. A new column added
                    ' to the query therefore stays invisible until it gets its own Case branch.
                    Case Else
                        Column.Hidden = True
                End Select
            Next

            ' Col is reset and incremented after each assignment, so the ten columns get visible
            ' positions 0 to 9 in exactly the listed order. Each of these keys has to exist in
            ' band 0. If a lookup fails, the exception goes to the Catch and the layout loading
            ' and translation below are skipped.
            Col = 0
            band0.Columns("DROZ").Header.VisiblePosition = Col : Col = Col + 1
            band0.Columns("LVME").Header.VisiblePosition = Col : Col = Col + 1
            band0.Columns("ME__").Header.VisiblePosition = Col : Col = Col + 1
            band0.Columns("KURZ").Header.VisiblePosition = Col : Col = Col + 1
            band0.Columns("EP__").Header.VisiblePosition = Col : Col = Col + 1
            band0.Columns("GP__").Header.VisiblePosition = Col : Col = Col + 1
            band0.Columns("FAK_").Header.VisiblePosition = Col : Col = Col + 1
            band0.Columns("GPAB").Header.VisiblePosition = Col : Col = Col + 1
            band0.Columns("EPN_").Header.VisiblePosition = Col : Col = Col + 1
            band0.Columns("GPN_").Header.VisiblePosition = Col : Col = Col + 1

            ' With ZEBRA_EIN True, iBSuGrid_InitFarben receives two pairs of POANZ colours.
            ' Otherwise only solid cell and row borders and middle vertical alignment are set,
            ' because the colours were already set per column.
            If BAR_Global.ZEBRA_EIN = True Then
                iBSuGrid_InitFarben(grid, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
            Else
                grid.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                grid.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                grid.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End If

        Catch ex As Exception
            ' Leaving here also skips iBSLayoutLaden and iBSTranslateGrid, which follow the Try
            ' block.
            Exit Sub
        End Try

        'iBSLayoutLaden
        If DRANZ.iBSLayoutVerwalten = True Then
            ' This runs only after all defaults above have been applied, so whatever it loads is
            ' applied on top of them.
            DRANZ.iBSLayoutLaden()
        End If

        'Übersetzung grid
        iBSTranslateGrid(DRANZ)

    End Sub

    ''' <summary>
    ''' Reads the KAVOR row for PROGRAMM "GLOBAL" and BENUTZER "ALLE". It takes the "INFO" entry
    ''' from that row's DRVOR text and joins it with the form's caption into PROGRAMM_INFO, then
    ''' opens ANZINFO. For example, an INFO entry of "D:\Info " and a caption "Kalkulation" yield
    ''' "D:\Info\Kalkulation".
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim ocmKAVOR As New OdbcCommand
        ocmKAVOR.Parameters.Clear()

        Try
            ocmKAVOR.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, not by parameter name. The two Add calls
            ' must therefore stay in the order PROGRAMM, BENUTZER.
            ocmKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ocmKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            ocmKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            ocmKAVOR.CommandType = CommandType.Text
            ' daKAVOR and dtKAVOR belong to the form and may hold rows from earlier use. dtKAVOR
            ' is cleared before Fill so that only the rows of this query remain.
            daKAVOR.SelectCommand = ocmKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim SPACE As String = ""

            ' With no settings row, the handler fills ASKText through PutItemID with the message
            ' under T0 and a single "OK" under B0 and calls ASK. It then leaves without setting
            ' PROGRAMM_INFO or opening the window.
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
                ASK()
                Exit Sub
            End If

            ' Only the first row is used if the query returns several. A DBNull in DRVOR cannot be
            ' converted to String. The resulting exception goes to the Catch, which ends the
            ' handler.
            SPACE = dtKAVOR.Rows.Item(0).Item("DRVOR")

            ' The INFO value is trimmed before the backslash and the form's Text are appended, so
            ' trailing spaces in the stored path do not end up inside the result.
            PROGRAMM_INFO = iBSStr(GetItemID(SPACE, "INFO")).Trim & "\" & Text

        Catch ex As Exception
            ' StackTrace(True) captures file and line information where available. Both it and the
            ' exception are handed to Fehlermeldung before the handler exits.
            Dim st As New StackTrace(True)
            Dim er As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            ' Finally runs on every path, including the Exit Sub calls inside the Try, so the
            ' command is disposed in all cases.
            If (ocmKAVOR IsNot Nothing) Then ocmKAVOR.Dispose()
        End Try

        ' The window is reached only when the lookup succeeded, because every failure path above
        ' exits first. PROGRAMM_INFO is therefore always set before ANZINFO is created.
        Dim INFO As New ANZINFO

        ' As an owned form, INFO is minimized and closed together with this form and never shown
        ' behind it.
        AddOwnedForm(INFO)
        INFO.ShowInTaskbar = True
        INFO.Text = Text

        Try
            INFO.Show()
            INFO.Activate()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim er As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' The handler only forwards to KAS111.KAS111_FASTVIEWER_CLIENT and does no work of its own.
    ''' </summary>
    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    ''' <summary>
    ''' Clicking a menu item closes the open dropdowns. Reopening tsm_OPTIONEN and then tsm_EXART
    ''' puts the user back into the submenu just used. The parent has to open first, otherwise the
    ''' child has nothing to drop down from.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' tsm_QUER belongs to the same tsm_EXART submenu, so the same two dropdowns are reopened.
    ''' </summary>
    Private Sub tsm_QUER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' tsm_SW sits under tsm_GRAD, so that submenu is reopened instead of tsm_EXART.
    ''' </summary>
    Private Sub tsm_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SW.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' While StartMerker is True the handler returns at once. Changing Checked from code in that
    ''' state therefore does not call L_SCHRIST or open the menu.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged

    If StartMerker = True Then Exit Sub

        L_SCHRIST()
        ' The options menu is reopened after L_SCHRIST has run, so the user stays in the menu
        ' after toggling the item.
        tsm_OPTIONEN.ShowDropDown()

    End Sub
    ''' <summary>
    ''' On hover the button gets the FTAbs colour and a new 8-point bold font built from FTAfx, and
    ''' it also takes keyboard focus. MouseLeave restores FTAbi and FTAf0, so the two handlers must
    ''' keep using the same pair of fields.
    ''' </summary>
    Private Sub B_FONT_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_FONT.MouseEnter
        Me.B_FONT.ForeColor = FTAbs
        Me.B_FONT.Font = New Font(FTAfx, 8, FontStyle.Bold)
        Me.B_FONT.Focus()
    End Sub
    Private Sub B_FONT_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_FONT.MouseLeave
        Me.B_FONT.ForeColor = FTAbi
        Me.B_FONT.Font = FTAf0
    End Sub
    ''' <summary>
    ''' F7 follows the same hover pattern as B_FONT, and the leave handler below undoes it.
    ''' </summary>
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        Me.F7.ForeColor = FTAbs
        Me.F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        Me.F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        Me.F7.ForeColor = FTAbi
        Me.F7.Font = FTAf0
    End Sub
    ''' <summary>
    ''' F8 uses the same enter/leave pair, again with FTAbs/FTAfx on enter and FTAbi/FTAf0 on leave.
    ''' </summary>
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        Me.F8.ForeColor = FTAbs
        Me.F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        Me.F8.Focus()
    End Sub
	Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
		Me.F8.ForeColor = FTAbi
		Me.F8.Font = FTAf0
	End Sub
End Class
