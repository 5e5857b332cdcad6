' Sets up the DRANZ grid's look and columns when its layout is built, and handles toolstrip items
' that open modal dialogs and then reload data on this form. The layout handler applies either
' zebra colours or solid borders, then band-wide behaviour, then a font size taken from the size
' menu items. It then captions, sizes and aligns a fixed set of ten columns, hides every other
' column, and orders the ten left to right; after that it may load a saved layout and translate
' the grid. Each dialog handler disables this form while its dialog is shown and re-enables it in
' Finally. It then calls an L_HOLE_ routine matching that dialog, and all but the last one put
' focus back on H_NUMMER.
Option Strict On
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports iBSGLModule.GLHaupt
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip
Imports VS

Partial Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region " iBSuGrid DRANZ "

    Private Sub DRANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout

        ' With zebra mode on, the colours come from iBSuGrid_InitFarben using two
        ' foreground/background pairs from BAR_Global; otherwise cells and rows get solid borders
        ' and vertically centred text.
        If BAR_Global.ZEBRA_EIN Then
            iBSuGrid_InitFarben(DRANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
        Else
            DRANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        ' Any exception from here to the end of the Try is swallowed by the Catch, which leaves
        ' the handler before the saved layout is loaded and before translation.
        Try

            Dim GridLayout As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
            ' CType throws if sender is not an iBSuGrid, which lands in the Catch and ends the
            ' handler.
            GridLayout = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

            ' Only the first band is configured here; the column loop and the ordering below act
            ' on this band alone.
            Dim Band As UltraGridBand = GridLayout.DisplayLayout.Bands(0)

            Band.ColHeadersVisible = True
            Band.Layout.Appearance.ForeColor = TLANZ_FARBE_V
            Band.Layout.Appearance.BackColor = TLANZ_FARBE_H

            ' Empty rows fill the visible area below the last data row, so the grid keeps its full
            ' height even with few records.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True



            ' Scrolling stops once the last row is visible instead of scrolling it to the top.
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = False
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver

            e.Layout.Override.AllowAddNew = AllowAddNew.Yes
            e.Layout.Override.AllowDelete = DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
            e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText

            e.Layout.Override.RowSelectors = DefaultableBoolean.False


            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single

            e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand

            e.Layout.GroupByBox.Hidden = True

            ' These assignments come after the Silver ones above, so cell and row borders end up
            ' in TLANZ_FARBE_H; likewise the layout border ends up Solid rather than Etched.
            e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.BorderStyle = UIElementBorderStyle.Etched

            e.Layout.BorderStyle = UIElementBorderStyle.Solid
            e.Layout.Override.MaxSelectedRows = 0

            e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.AllCells

            e.Layout.Bands(0).Override.HeaderPlacement = HeaderPlacement.FixedOnTop
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            DRANZ.DisplayLayout.Override.DefaultRowHeight = 25

            ' The first checked item in the order tsm_09, tsm_10, tsm_11, tsm_12 decides the size.
            ' For example, with tsm_10 and tsm_12 both checked the font is 10 points, and with
            ' none checked it falls back to 8 points.
            If tsm_09.Checked Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            DRANZ.AllowDrop = False

            ' Every column starts out disabled; only the keys listed below are switched to
            ' ActivateOnly, so their cells can be activated and their text selected but not
            ' edited.
            For Each Column As UltraGridColumn In Band.Columns
                Column.CellActivation = Activation.Disabled


                ' Keys are compared in lower case, so a column matches whatever the casing of its
                ' source name.
                Select Case Column.Key.ToLower

                    ' The number column, unlike the others, sets no sort indicator or layout level
                    ' and keeps the default header tooltip.
                    Case "mnr"
                        Column.Header.Caption = "Nummer"
                        Column.Width = 100
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.BackColor = HeaderFarbe

                        Column.CellActivation = Activation.ActivateOnly
                        Column.CellClickAction = CellClickAction.EditAndSelectText
                        Column.AllowRowFiltering = DefaultableBoolean.False


                    ' Each listed column follows the same pattern: caption, header colour
                    ' HeaderFarbe, fixed width, read-only activation, no row filter and a
                    ' descending sort indicator.
                    Case "bez"
                        Column.Header.Caption = "Bezeichnung"
                        Column.Header.ToolTipText = ""
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.Width = 200
                        Column.SortIndicator = SortIndicator.Descending
                        Column.CellActivation = Activation.ActivateOnly
                        Column.CellClickAction = CellClickAction.EditAndSelectText
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level() = 0
                        Column.SortIndicator = SortIndicator.Descending


                    Case "me_"
                        Column.Header.Caption = "ME"
                        Column.Header.ToolTipText = ""
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.Width = 40
                        Column.SortIndicator = SortIndicator.Descending
                        Column.CellActivation = Activation.ActivateOnly
                        Column.CellClickAction = CellClickAction.EditAndSelectText
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level() = 0
                        Column.SortIndicator = SortIndicator.Descending


                    Case "ep_"
                        ' The price column is right-aligned in both header and cells so amounts
                        ' line up on the right.
                        Column.Header.Caption = "Preis €"
                        Column.Header.ToolTipText = ""
                        Column.Header.Appearance.TextHAlign = HAlign.Right
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.Width = 80
                        Column.SortIndicator = SortIndicator.Descending
                        Column.CellActivation = Activation.ActivateOnly
                        Column.CellClickAction = CellClickAction.EditAndSelectText
                        Column.CellAppearance.TextHAlign = HAlign.Right
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level() = 0
                        Column.SortIndicator = SortIndicator.Descending


                    Case "vom"
                        Column.Header.Caption = "Vom"
                        Column.Header.ToolTipText = ""
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.Width = 80
                        Column.SortIndicator = SortIndicator.Descending
                        Column.CellActivation = Activation.ActivateOnly
                        Column.CellClickAction = CellClickAction.EditAndSelectText
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level() = 0
                        Column.SortIndicator = SortIndicator.Descending

                    Case "wg_"
                        Column.Header.Caption = "WG"
                        Column.Header.ToolTipText = ""
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.Width = 40
                        Column.SortIndicator = SortIndicator.Descending
                        Column.CellActivation = Activation.ActivateOnly
                        Column.CellClickAction = CellClickAction.EditAndSelectText
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level() = 0
                        Column.SortIndicator = SortIndicator.Descending

                    Case "ka_"
                        Column.Header.Caption = "KA"
                        Column.Header.ToolTipText = ""
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.Width = 40
                        Column.SortIndicator = SortIndicator.Descending
                        Column.CellActivation = Activation.ActivateOnly
                        Column.CellClickAction = CellClickAction.EditAndSelectText
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level() = 0
                        Column.SortIndicator = SortIndicator.Descending

                    ' The two account columns and the cost centre column centre their header but
                    ' right-align their values.
                    Case "sko"
                        Column.Header.Caption = "Sachkonto"
                        Column.Header.ToolTipText = ""
                        Column.Header.Appearance.TextHAlign = HAlign.Center
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.Width = 80
                        Column.SortIndicator = SortIndicator.Descending
                        Column.CellActivation = Activation.ActivateOnly
                        Column.CellClickAction = CellClickAction.EditAndSelectText
                        Column.CellAppearance.TextHAlign = HAlign.Right
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level() = 0
                        Column.SortIndicator = SortIndicator.Descending


                    Case "eko"
                        Column.Header.Caption = "Erlöskonto"
                        Column.Header.ToolTipText = ""
                        Column.Header.Appearance.TextHAlign = HAlign.Center
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.Width = 80
                        Column.SortIndicator = SortIndicator.Descending
                        Column.CellActivation = Activation.ActivateOnly
                        Column.CellClickAction = CellClickAction.EditAndSelectText
                        Column.CellAppearance.TextHAlign = HAlign.Right
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level() = 0
                        Column.SortIndicator = SortIndicator.Descending

                    Case "kst"
                        Column.Header.Caption = "Kostenstelle"
                        Column.Header.ToolTipText = ""
                        Column.Header.Appearance.TextHAlign = HAlign.Center
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.Width = 80
                        Column.SortIndicator = SortIndicator.Descending
                        Column.CellActivation = Activation.ActivateOnly
                        Column.CellClickAction = CellClickAction.EditAndSelectText
                        Column.CellAppearance.TextHAlign = HAlign.Right
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level() = 0
                        Column.SortIndicator = SortIndicator.Descending


                    ' A column not named above is hidden, so a new field in the data source stays
                    ' invisible until a case is added for it.
                    Case Else
                        Column.Hidden = True

                End Select

            Next

            ' Pos runs from 0 to 9, giving the fixed left-to-right order MNR, BEZ, ME_, EP_, VOM,
            ' WG_, KA_, SKO, EKO, KST regardless of the order in the data source.
            Dim Pos As Integer = 0


            Band.Columns("MNR").Header.VisiblePosition = Pos
            Pos += 1
            Band.Columns("BEZ").Header.VisiblePosition = Pos
            Pos += 1
            Band.Columns("ME_").Header.VisiblePosition = Pos
            Pos += 1
            Band.Columns("EP_").Header.VisiblePosition = Pos
            Pos += 1
            Band.Columns("VOM").Header.VisiblePosition = Pos
            Pos += 1
            Band.Columns("WG_").Header.VisiblePosition = Pos
            Pos += 1
            Band.Columns("KA_").Header.VisiblePosition = Pos
            Pos += 1
            Band.Columns("SKO").Header.VisiblePosition = Pos
            Pos += 1
            Band.Columns("EKO").Header.VisiblePosition = Pos
            Pos += 1
            Band.Columns("KST").Header.VisiblePosition = Pos
            Pos += 1

        Catch ex As Exception
            ' No message is shown here; the grid stays with whatever settings were applied before
            ' the failure.
            Exit Sub
        End Try

        ' A saved layout is loaded only when layout handling is switched on for DRANZ, and because
        ' it runs after the defaults above, its settings take precedence over them.
        If DRANZ.iBSLayoutVerwalten = True Then
            'Layout laden
            DRANZ.iBSLayoutLaden()
        End If

        ' Translation runs last, on the captions set above.
        GL.iBSTranslate.iBSTranslateGrid(DRANZ)

    End Sub

#End Region

#Region "  Toolstrips  "

    ''' <summary>
    ''' Reopening the Options menu and then its export-type submenu keeps the menu visible after
    ''' this item is clicked.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        ' The tooltip component follows the item's check state, and the Options menu is reopened
        ' so the user can keep adjusting settings.
        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Shows the KASEU020 dialog modally without a taskbar entry. The same pattern repeats in the
    ''' handlers below.
    ''' </summary>
    Private Sub tsm_KASEU020_Click(sender As Object, e As EventArgs) Handles tsm_KASEU020.Click
        Dim ANWAHL As New KASEU020
        ANWAHL.ShowInTaskbar = False

        Try

        ' The form is disabled before ShowDialog. Finally turns it back on even if the dialog
        ' throws, but in that case Dispose is not reached.
        Me.Enabled = False
        ANWAHL.ShowDialog()
        ANWAHL.Dispose()

        Catch ex As Exception
            ' The stack trace with file information and the exception are passed to
            ' GL.Fehlermeldung.
            Dim ST As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(ST, ex)
        Finally
            Me.Enabled = True
        End Try

        ' The reload runs after the dialog closes whether or not it raised an error, so the form
        ' picks up changes made in the dialog.
        Call L_HOLE_MA()

        ' Focus goes back to the number field once the dialog is closed and the data reloaded.
        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Same pattern for KASKA010, followed by a reload through L_HOLE_KA.
    ''' </summary>
    Private Sub tsm_KASKA010_Click(sender As Object, e As EventArgs) Handles tsm_KASKA010.Click
        Dim ANWAHL As New KASKA010
        ANWAHL.ShowInTaskbar = False

        Try

        Me.Enabled = False
        ANWAHL.ShowDialog()
        ANWAHL.Dispose()

        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(ST, ex)
        Finally
            Me.Enabled = True
        End Try

        Call L_HOLE_KA()

        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Same pattern for KASGW006; GRUPPEN_TYP is set to "W" before ShowDialog so the dialog has it
    ''' from the start.
    ''' </summary>
    Private Sub tsm_KASGW006_Click(sender As Object, e As EventArgs) Handles tsm_KASGW006.Click
        Dim ANWAHL As New KASGW006
        ANWAHL.ShowInTaskbar = False
        ANWAHL.GRUPPEN_TYP = "W"

        Try

        Me.Enabled = False
        ANWAHL.ShowDialog()
        ANWAHL.Dispose()

        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(ST, ex)
        Finally
            Me.Enabled = True
        End Try

        ' Reload through L_HOLE_WG after the KASGW006 dialog closes.
        Call L_HOLE_WG()

        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Same pattern for KASKT015, followed by a reload through L_HOLE_KT.
    ''' </summary>
    Private Sub tsm_KASKT015_Click(sender As Object, e As EventArgs) Handles tsm_KASKT015.Click
        Dim ANWAHL As New KASKT015
        ANWAHL.ShowInTaskbar = False

        Try

        Me.Enabled = False
        ANWAHL.ShowDialog()
        ANWAHL.Dispose()

        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(ST, ex)
        Finally
            Me.Enabled = True
        End Try

        Call L_HOLE_KT()

        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one leaves ShowInTaskbar at its default and does not move
    ''' focus to H_NUMMER afterwards.
    ''' </summary>
    Private Sub tsm_KASSM025_Click(sender As Object, e As EventArgs) Handles tsm_KASSM025.Click
        Dim ANWAHL As New KASSM025

        Try

        Me.Enabled = False
        ANWAHL.ShowDialog()
        ANWAHL.Dispose()

        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(ST, ex)
        Finally
            Me.Enabled = True
        End Try

        ' L_HOLE_SM runs after the dialog closes, also when it raised an error.
        Call L_HOLE_SM()

    End Sub

#End Region

End Class
