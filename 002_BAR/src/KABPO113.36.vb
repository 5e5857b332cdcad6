' Partial class of the KABPO113 form. It sets up the DRANZ grid's band, column and colour layout
' when that grid initializes, and it handles several menu and toolbar actions. Those actions open
' an info window whose folder is read from the global settings row in KAVOR, switch the OZ display
' between list and tree via CB_ERMO, expand or collapse every OZANZ row, and let the user choose
' the form's background colour. The handlers share form and BAR_Global state, such as the
' ZEBRA_EIN colour mode, DollarStatus after dialogs, ASKText for messages and the PO113_HR/HG/HB
' colour fields.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports GL.UFModule
Imports GL.iBSTranslate

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports System.Data.Odbc
Imports System.Threading

Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when the DRANZ grid builds its layout. It styles band 0, applies layout-wide overrides,
    ''' picks the cell font size from the menu, formats the known columns by key and hides the rest,
    ''' fixes their order, and applies the zebra or plain colour scheme. Saved layout loading and
    ''' translation run only when all of that succeeds; any exception is reported and the method
    ''' returns early.
    ''' </summary>
    Private Sub DRANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout
        Try
            ' Assigning sender directly needs a runtime conversion to iBSuGrid; if sender is
            ' another type, the cast throws and the Catch below handles it.
            Dim DRANZa As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
            DRANZa = sender
            ' Only band 0 is configured here; any child bands keep the grid defaults.
            Dim DRANZbL As Infragistics.Win.UltraWinGrid.UltraGridBand = DRANZa.DisplayLayout.Bands(0)
            With DRANZbL
                .ColHeadersVisible = True
                .Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                .Header.Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True
                .Layout.Appearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                .Layout.Appearance.BackColor = BAR_Global.TLANZ_FARBE_H
                ' Clearing the groups first means each initialization ends with the single group
                ' T1, and every shown column is placed into it below.
                .Groups.Clear()
                .Groups.Add("T1")
                ' The group header is hidden, so T1 only holds the columns together while the
                ' normal column headers stay visible.
                .GroupHeadersVisible = False
                .GroupHeaderLines = 1
            End With
            With e.Layout
                .EmptyRowSettings.ShowEmptyRows = False
                .ScrollBounds = ScrollBounds.ScrollToLastItem
                .UseFixedHeaders = False
                .AutoFitStyle = UltraWinGrid.AutoFitStyle.ResizeAllColumns
                .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                .Override.FixedHeaderIndicator = UltraWinGrid.FixedHeaderIndicator.Button
                .Override.CellAppearance.BorderColor = Color.Silver
                .Override.RowAppearance.BorderColor = Color.Silver
                .Override.AllowAddNew = AllowAddNew.No
                .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                .Override.CellClickAction = UltraWinGrid.CellClickAction.RowSelect
                .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                .Override.RowSelectorNumberStyle = UltraWinGrid.RowSelectorNumberStyle.None
                .Override.RowSelectorHeaderStyle = UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                .Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                .Override.SelectTypeCell = UltraWinGrid.SelectType.Single
                .Override.SelectTypeCol = UltraWinGrid.SelectType.None
                .Override.SelectTypeRow = UltraWinGrid.SelectType.Single
                .Override.ExpansionIndicator = UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
                .GroupByBox.Hidden = True
                .Override.RowAppearance.BorderColor = BAR_Global.TLANZ_FARBE_H
                .Override.CellAppearance.BorderColor = BAR_Global.TLANZ_FARBE_H
                .BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
                .BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                .Override.MaxSelectedRows = 0
                .Bands(0).Override.HeaderPlacement = HeaderPlacement.FixedOnTop
                .EmptyRowSettings.ShowEmptyRows = False
            End With
            With DRANZ
                .DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                .DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                .AllowDrop = False
                .DisplayLayout.Override.DefaultRowHeight = dranz_zh
                ' The first checked item in the order tsm_09, tsm_10, tsm_11, tsm_12 decides the
                ' size. For example, with tsm_10 and tsm_12 both checked the cells get 10 pt, and
                ' with none checked they fall back to 8 pt.
                If tsm_09.Checked Then : .DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                ElseIf tsm_10.Checked Then : .DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                ElseIf tsm_11.Checked Then : .DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                ElseIf tsm_12.Checked Then : .DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                Else : .DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                End If
            End With
            Dim column As UltraGridColumn
            For Each column In DRANZbL.Columns
                ' Every column is made read-only first, including those that end up in Case Else
                ' and are hidden.
                column.CellActivation = Activation.NoEdit
                ' The key is lowercased before matching, so a column is recognised whatever casing
                ' its key has in the bound data.
                Select Case column.Key.ToLower
                    Case "pos"
                        column.Header.Caption = "OZ"
                        column.Width = 80
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.CellActivation = Activation.NoEdit
                        column.CellClickAction = UltraWinGrid.CellClickAction.RowSelect
                        ' With zebra mode off, each column gets the fixed TLANZ foreground and
                        ' background; with it on, colours come from iBSuGrid_InitFarben at the end
                        ' of the method instead.
                        If Not BAR_Global.ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Group = DRANZbL.Groups("T1")
                    Case "lvm"
                        column.Header.Caption = "LV Menge"
                        column.Header.ToolTipText = ""
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.Width = 80
                        column.SortIndicator = UltraWinGrid.SortIndicator.Disabled
                        ' N2 displays two decimals with group separators, while the input mask
                        ' allows a sign and three decimals. For example, 1234.567 is shown as
                        ' 1,234.57 under a culture that uses comma grouping and point decimals.
                        column.Format = "N2"
                        column.MaskInput = "-nnn,nnn,nnn.nnn"
                        column.CellActivation = Activation.NoEdit
                        column.CellClickAction = UltraWinGrid.CellClickAction.RowSelect
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.SortIndicator = UltraWinGrid.SortIndicator.Disabled
                        column.Group = DRANZbL.Groups("T1")
                    Case "dim"
                        column.Header.Caption = "ME"
                        column.Width = 30
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.CellActivation = Activation.NoEdit
                        column.CellClickAction = UltraWinGrid.CellClickAction.RowSelect
                        If Not BAR_Global.ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Group = DRANZbL.Groups("T1")
                    Case "kte"
                        ' The caption is the value of A_PROJEKT at the moment the layout is
                        ' initialized; a later change to A_PROJEKT does not update it until the
                        ' layout is built again.
                        column.Header.Caption = Me.A_PROJEKT.Value
                        column.Width = 150
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.CellActivation = Activation.NoEdit
                        column.CellClickAction = UltraWinGrid.CellClickAction.RowSelect
                        If Not BAR_Global.ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Group = DRANZbL.Groups("T1")
                    Case "pst"
                        column.Header.Caption = "Vorgabe h"
                        column.Header.ToolTipText = ""
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.Width = 80
                        column.SortIndicator = UltraWinGrid.SortIndicator.Disabled
                        column.Format = "N2"
                        column.MaskInput = "-nnn,nnn,nnn.nnn"
                        column.CellActivation = Activation.NoEdit
                        column.CellClickAction = UltraWinGrid.CellClickAction.RowSelect
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.SortIndicator = UltraWinGrid.SortIndicator.Disabled
                        column.Group = DRANZbL.Groups("T1")
                    Case "epk"
                        ' Same numeric formatting as the LV Menge and Vorgabe h columns:
                        ' right-aligned, two decimals shown, three accepted by the mask.
                        column.Header.Caption = "EP Kalk. €"
                        column.Header.ToolTipText = ""
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.Width = 80
                        column.SortIndicator = UltraWinGrid.SortIndicator.Disabled
                        column.Format = "N2"
                        column.MaskInput = "-nnn,nnn,nnn.nnn"
                        column.CellActivation = Activation.NoEdit
                        column.CellClickAction = UltraWinGrid.CellClickAction.RowSelect
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.SortIndicator = UltraWinGrid.SortIndicator.Disabled
                        column.Group = DRANZbL.Groups("T1")
                    Case "gp_"
                        column.Header.Caption = "GP €"
                        column.Header.ToolTipText = ""
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.Width = 80
                        column.SortIndicator = UltraWinGrid.SortIndicator.Disabled
                        column.Format = "N2"
                        column.MaskInput = "-nnn,nnn,nnn.nnn"
                        column.CellActivation = Activation.NoEdit
                        column.CellClickAction = UltraWinGrid.CellClickAction.RowSelect
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If Not BAR_Global.ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.SortIndicator = UltraWinGrid.SortIndicator.Disabled
                        column.Group = DRANZbL.Groups("T1")
                    ' Positionsart is the last visible text column. It is left-aligned like OZ, ME
                    ' and the project column.
                    Case "art"
                        column.Header.Caption = "Positionsart"
                        column.Width = 120
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.CellActivation = Activation.NoEdit
                        column.CellClickAction = UltraWinGrid.CellClickAction.RowSelect
                        If Not BAR_Global.ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Group = DRANZbL.Groups("T1")
                    ' Any column whose key is not listed above is hidden, so extra fields from the
                    ' data source stay invisible unless a case is added for them.
                    Case Else
                        column.Hidden = True
                End Select
            Next
            ' Sets the display order POS, LVM, DIM, KTE, PST, EPK, GP_, ART to positions 0 through
            ' 7. Each lookup by key needs that column to exist in band 0; a missing one throws,
            ' and the Catch then also skips the layout loading and translation at the end.
            Dim su As Integer = 0
            DRANZbL.Columns("POS").Header.VisiblePosition = su
            su = su + 1
            DRANZbL.Columns("LVM").Header.VisiblePosition = su
            su = su + 1
            DRANZbL.Columns("DIM").Header.VisiblePosition = su
            su = su + 1
            DRANZbL.Columns("KTE").Header.VisiblePosition = su
            su = su + 1
            DRANZbL.Columns("PST").Header.VisiblePosition = su
            su = su + 1
            DRANZbL.Columns("EPK").Header.VisiblePosition = su
            su = su + 1
            DRANZbL.Columns("GP_").Header.VisiblePosition = su
            su = su + 1
            DRANZbL.Columns("ART").Header.VisiblePosition = su
            su = su + 1
            ' In zebra mode, iBSuGrid_InitFarben receives the POANZ colour pairs for the grid's
            ' colour setup. Otherwise only solid cell and row borders and middle vertical
            ' alignment are set.
            If ZEBRA_EIN Then
                Call iBSuGrid_InitFarben(DRANZa, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
            Else
                With DRANZa
                    .DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                    .DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                    .DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
                End With
            End If
        Catch ex As Exception
            ' The error is handed to Fehlermeldung together with the current stack trace. Exit Sub
            ' then leaves the grid partly configured, without a saved layout or translation.
            Dim st As New StackTrace()
            Dim x As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
        ' The stored user layout is loaded after the defaults above, so the user's saved settings
        ' override them, and only when iBSLayoutVerwalten is set. Translation runs last, so it
        ' acts on the captions that are finally in place.
        If Me.DRANZ.iBSLayoutVerwalten Then Me.DRANZ.iBSLayoutLaden()
        iBSTranslateGrid(DRANZ)
    End Sub

    ''' <summary>
    ''' Hands the work to KAS111.KAS111_FASTVIEWER_CLIENT; nothing on this form changes.
    ''' </summary>
    Private Sub tsm_FAVI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    ''' <summary>
    ''' Reads the global settings row from KAVOR and takes the INFO folder from its DRVOR item list
    ''' to build PROGRAMM_INFO. It then opens an ANZINFO window. When no settings row exists, the
    ''' user gets a message through ASK and no window is opened.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim cmdtmp As New OdbcCommand
        cmdtmp.Parameters.Clear()
        Try
            With cmdtmp
                .Connection = cnnPGMKAIBS
                '--------------------------------------------------------------
                '   Verzeichnisse holen
                '--------------------------------------------------------------
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                .CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdtmp
                ' The shared table is cleared before Fill, so rows from an earlier call don't mix
                ' with this result.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim DRVOR As String = ""
                ' The ASK dialog is described through item IDs in ASKText. T0 holds the message,
                ' B0 the single OK button, and the other text and button slots are set empty.
                ' DollarStatus is reset to 0 before the dialog opens.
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
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                Else
                    ' Only the first matching row is used. The INFO entry is read from the DRVOR
                    ' item string, trimmed, and the program subfolder is appended. For example, an
                    ' INFO value of " D:\Docs " gives "D:\Docs\113 Positionsverwaltung".
                    DRVOR = dtKAVOR.Rows(0)("DRVOR")
                    PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\113 Positionsverwaltung"
                End If
            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim x As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdtmp Is Nothing Then
                cmdtmp.Dispose()
            End If
        End Try
        ' The window is opened only after PROGRAMM_INFO has been set. As an owned form, it stays
        ' above this form and is minimized and closed along with it.
        Dim INFOForm As ANZINFO = New ANZINFO
        Me.AddOwnedForm(INFOForm)
        '---------------------------------------------------------------------------
        'Show INFO in Taskbar ermöglichen
        '---------------------------------------------------------------------------
        INFOForm.ShowInTaskbar = True
        ' The info window takes this form's caption as its title.
        INFOForm.Text = Me.Text
        Try
            INFOForm.Show()
            INFOForm.Activate()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim x As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' When checked, both ends of the OZ range, oz_von and oz_bis, are set to LEPO before the list
    ''' view is built; when unchecked, the tree view is rebuilt. Focus returns to H_POS in both
    ''' cases.
    ''' </summary>
    Private Sub CB_ERMO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ERMO.CheckedChanged
        If CB_ERMO.Checked Then
            oz_von = LEPO
            oz_bis = LEPO
            L_OZ_LIST()
        Else
            L_OZ_TREE()
        End If
        Me.H_POS.Focus()
    End Sub

    ''' <summary>
    ''' The menu item triggers the toolbar button, so both share one toggle state kept in
    ''' tsb_EXPAND's CheckState.
    ''' </summary>
    Private Sub tsm_EXPAND_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXPAND.Click
        Me.tsb_EXPAND.PerformClick()
    End Sub

    ''' <summary>
    ''' CheckState serves as the toggle. Unchecked expands every row including descendants and
    ''' switches to Checked; Checked collapses them and switches back. Each Refresh forces a
    ''' repaint, so the back_16 icon shows for about 100 ms before the final up or down icon. The
    ''' sleeps run on the UI thread and block the form for roughly 200 ms.
    ''' </summary>
    Private Sub tsb_EXPAND_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_EXPAND.Click
        If Me.tsb_EXPAND.CheckState = CheckState.Unchecked Then
            Me.OZANZ.Rows.ExpandAll(True)
            Me.tsb_EXPAND.CheckState = CheckState.Checked
            Thread.Sleep(100)
            Me.tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            Thread.Sleep(100)
            Me.tsb_EXPAND.Image = My.Resources.up_16
            Me.Refresh()
        Else
            Me.OZANZ.Rows.CollapseAll(True)
            Me.tsb_EXPAND.CheckState = CheckState.Unchecked
            Thread.Sleep(100)
            Me.tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            Thread.Sleep(100)
            Me.tsb_EXPAND.Image = My.Resources.down_16
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Starts the colour choice from the form's stored background RGB. If L_FARBE leaves a negative
    ''' DollarStatus, nothing changes. Otherwise the R3, G3 and B3 values after the call are saved
    ''' to PO113_HR/HG/HB and applied as a fully opaque back colour with alpha 255.
    ''' </summary>
    Private Sub tsm_FARBE_PO113_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FARBE_PO113.Click
        Dim R3 As Integer = Me.PO113_HR
        Dim G3 As Integer = Me.PO113_HG
        Dim B3 As Integer = Me.PO113_HB
        Call L_FARBE(R3, G3, B3)
        If BAR_Global.DollarStatus < 0 Then Exit Sub
        Me.PO113_HR = R3
        Me.PO113_HG = G3
        Me.PO113_HB = B3
        Me.BackColor = Color.FromArgb(255, R3, G3, B3)
    End Sub

End Class
