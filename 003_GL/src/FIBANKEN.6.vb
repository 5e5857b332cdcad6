' Sets up the read-only bank list grid ugAnzeige and handles the end button, which behaves
' differently depending on the form's current level. When the grid's layout is initialized, it
' sets band-wide behaviour (filtering, single-row selection, no editing, ascending sort by
' BANKNR). It then builds value lists from the rows currently held by ucboFW_CODE, ucboKZ_VERARB
' and ucboKZ_VERFAHREN, so those combos must be filled before the layout event fires. Known
' columns get captions, widths and a fixed order; every other column is hidden, and only then are
' the saved layout and translation applied. The end button reads iBSEbene: level 1 closes the
' form, while level 2 reloads the active row's bank with LeseFIBANK and switches back to level 1
' through Ebene.
Imports System.Runtime.InteropServices

Imports sev.mail
Imports sev.mail.BaseClasses
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.Office.Interop
Imports sev.mail.Expression

Partial Public Class FIBANKEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when the grid builds its layout. The order matters: band defaults, shared colour and
    ''' filter helpers, value lists, per-column settings, column order, and finally the saved layout
    ''' and translation.
    ''' </summary>
    Private Sub ugAnzeige_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout
        ' The cast assumes the event comes from an iBSuGrid; the helpers below need that type
        ' rather than the plain UltraGrid.
        Dim ugGrid As CYLARIA.ENTW.iBS.iBSuGrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
        ' Only the first band is configured, so every column handled below is expected to be in
        ' the top-level band.
        Dim band As UltraGridBand = e.Layout.Bands(0)

        With e.Layout
            .EmptyRowSettings.ShowEmptyRows = True
            .ScrollBounds = ScrollBounds.ScrollToLastItem
            .UseFixedHeaders = True
            .AutoFitStyle = AutoFitStyle.None
            .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
            .Override.RowFilterMode = RowFilterMode.AllRowsInBand
            .Override.HeaderClickAction = HeaderClickAction.SortSingle
            .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver
            ' Adding, deleting and cell updates are all switched off, so the grid only displays
            ' data. Together with CellClickAction.RowSelect, a click on any cell selects the whole
            ' row.
            .Override.AllowAddNew = AllowAddNew.No
            .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            .Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
            .Override.CellAppearance.TextVAlign = VAlign.Middle
            .Override.CellClickAction = CellClickAction.RowSelect
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            .Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            .Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.filter_aus_16
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
            .Override.SelectTypeCell = SelectType.Single
            .Override.SelectTypeCol = SelectType.None
            .Override.SelectTypeRow = SelectType.Single
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            ' The second argument is the descending flag, so False gives an initial ascending sort
            ' by bank number.
            .Bands(0).SortedColumns.Add("BANKNR", False)
        End With

        ' These shared helpers run after the With block, so anything they set on the same layout
        ' properties takes precedence over the values above.
        Call Aus_telleRio_Fibu.Fibu_iBSuGrid_InitializeFarben(ugGrid)
        Call UltraGridModule.iBSuGrid_InitializeFilterRow(ugGrid)

        ' Both the string flags "T"/"F" and the Boolean values True/False map to "ja"/"nein". The
        ' check columns therefore show the same text whichever type the data source delivers.
        Dim vlCheckbox As New ValueList
        vlCheckbox.ValueListItems.Add("T", "ja")
        vlCheckbox.ValueListItems.Add(True, "ja")
        vlCheckbox.ValueListItems.Add("F", "nein")
        vlCheckbox.ValueListItems.Add(False, "nein")

        ' Each entry stores FW_CODE as the data value and T_FW_CODE as the display text. The list
        ' holds only the rows ucboFW_CODE has at this moment.
        Dim vlFW_CODE As New ValueList
        For Each ugrwFW_CODE As UltraGridRow In ucboFW_CODE.Rows
            vlFW_CODE.ValueListItems.Add(iBSStr(ugrwFW_CODE.Cells("FW_CODE").Value), iBSStr(ugrwFW_CODE.Cells("T_FW_CODE").Value))
        Next

        Dim vlKZ_VERARB As New ValueList
        For Each ugrwKZ_VERARB As UltraGridRow In ucboKZ_VERARB.Rows
            ' Value and display both come from the same cell: Value is the stored code, and Text
            ' is what that combo cell currently displays for it.
            vlKZ_VERARB.ValueListItems.Add(iBSStr(ugrwKZ_VERARB.Cells("KZ_VERARB").Value), iBSStr(ugrwKZ_VERARB.Cells("KZ_VERARB").Text))
        Next

        Dim vlKZ_VERFAHREN As New ValueList
        For Each ugrwKZ_VERFAHREN As UltraGridRow In ucboKZ_VERFAHREN.Rows
            vlKZ_VERFAHREN.ValueListItems.Add(iBSStr(ugrwKZ_VERFAHREN.Cells("KZ_VERFAHREN").Value), iBSStr(ugrwKZ_VERFAHREN.Cells("KZ_VERFAHREN").Text))
        Next

        ' Keys are compared in lower case, so the casing of the source column names does not
        ' affect matching.
        For Each c As UltraGridColumn In band.Columns
            Select Case c.Key.ToLower
                Case "banknr"
                    c.Header.Caption = "Bank"
                    c.Width = 50
                    c.CellAppearance.TextHAlign = HAlign.Right
                    c.Header.Appearance.TextHAlign = HAlign.Right
                    c.Header.ToolTipText = "Banknummer"
                Case "blz"
                    c.Header.Caption = "BLZ"
                    c.Width = 80
                    ' The custom numeric format pads and groups eight digits, so 10020030 displays
                    ' as "100 200 30" and 1234 as "000 012 34".
                    c.Format = "000 000 00"
                    c.CellAppearance.TextHAlign = HAlign.Center
                    c.Header.Appearance.TextHAlign = HAlign.Center
                    c.Header.ToolTipText = "Bankleitzahl"
                Case "swift"
                    c.Header.Caption = "BIC/SWIFT"
                    c.Width = 100
                    c.CellAppearance.TextHAlign = HAlign.Left
                    c.Header.Appearance.TextHAlign = HAlign.Left
                Case "bez1"
                    c.Header.Caption = "Bezeichnung"
                    c.Width = 250
                    c.CellAppearance.TextHAlign = HAlign.Left
                    c.Header.Appearance.TextHAlign = HAlign.Left
                    c.Header.ToolTipText = "Bezeichnung"
                Case "bankkto"
                    c.Header.Caption = "Bankkonto"
                    c.Width = 100
                    c.CellAppearance.TextHAlign = HAlign.Left
                    c.Header.Appearance.TextHAlign = HAlign.Left
                    c.Header.ToolTipText = "Bankkontonummer"
                Case "iban"
                    c.Header.Caption = "IBAN"
                    c.Width = 120
                    c.CellAppearance.TextHAlign = HAlign.Left
                    c.Header.Appearance.TextHAlign = HAlign.Left
                Case "institutionskennzeichen"
                    c.Header.Caption = "Institutions-Kz. 1"
                    c.Width = 120
                    ' Pads to nine digits, so 1234 is shown as "000001234"; the same format is
                    ' used for the second identifier column.
                    c.Format = "000000000"
                    c.CellAppearance.TextHAlign = HAlign.Left
                    c.Header.Appearance.TextHAlign = HAlign.Left
                Case "institutionskennzeichen2"
                    c.Header.Caption = "Institutions-Kz. 2"
                    c.Width = 120
                    c.Format = "000000000"
                    c.CellAppearance.TextHAlign = HAlign.Left
                    c.Header.Appearance.TextHAlign = HAlign.Left
                Case "sach_kto"
                    c.Header.Caption = "Sachkonto"
                    c.Width = 80
                    c.CellAppearance.TextHAlign = HAlign.Right
                    c.Header.Appearance.TextHAlign = HAlign.Right
                    c.Header.ToolTipText = "Sachkonto"
                Case "xsach_kto_bez"
                    c.Header.Caption = "Bezeichnung Sachkonto"
                    c.Width = 250
                    c.CellAppearance.TextHAlign = HAlign.Left
                    c.Header.Appearance.TextHAlign = HAlign.Left
                    c.Header.ToolTipText = "Bezeichnung des Sachkontos"
                Case "waehr"
                    c.Header.Caption = "Währung"
                    c.Width = 60
                    ' Currency codes in this column display the T_FW_CODE text taken from the
                    ' currency combo.
                    c.ValueList = vlFW_CODE
                    c.CellAppearance.TextHAlign = HAlign.Center
                    c.Header.Appearance.TextHAlign = HAlign.Center
                Case "multiline_auftraggeber"
                    c.Header.Caption = "Kz. Auftraggeber"
                    c.Width = 60
                    c.CellAppearance.TextHAlign = HAlign.Left
                    c.Header.Appearance.TextHAlign = HAlign.Left
                Case "bankkto_auszug"
                    c.Header.Caption = "Kontonummer in Kontoauszug"
                    c.Width = 60
                    c.CellAppearance.TextHAlign = HAlign.Left
                    c.Header.Appearance.TextHAlign = HAlign.Left
                Case "sl_bl"
                    c.Header.Caption = "Bundesbankschlüssel"
                    c.Width = 60
                    c.CellAppearance.TextHAlign = HAlign.Left
                    c.Header.Appearance.TextHAlign = HAlign.Left
                Case "bez2"
                    c.Header.Caption = "Firmennummer der Bundesbank"
                    c.Width = 60
                    c.CellAppearance.TextHAlign = HAlign.Left
                    c.Header.Appearance.TextHAlign = HAlign.Left
                Case "kz_verarb"
                    c.Header.Caption = "Verarbeitungsmethode Kontoauszug"
                    c.Width = 60
                    ' Shows the display text of ucboKZ_VERARB instead of the raw processing code.
                    c.ValueList = vlKZ_VERARB
                    c.CellAppearance.TextHAlign = HAlign.Center
                    c.Header.Appearance.TextHAlign = HAlign.Center
                Case "kz_verfahren"
                    c.Header.Caption = "Verfahren Datenaustausch"
                    c.Width = 60
                    c.ValueList = vlKZ_VERFAHREN
                    c.CellAppearance.TextHAlign = HAlign.Center
                    c.Header.Appearance.TextHAlign = HAlign.Center
                Case "schecknr"
                    c.Header.Caption = "Schecknummer"
                    c.Width = 60
                    c.CellAppearance.TextHAlign = HAlign.Left
                    c.Header.Appearance.TextHAlign = HAlign.Left
                Case "druck_scheck"
                    c.Header.Caption = "Druck Schecknummer"
                    c.Width = 60
                    ' Uses the shared ja/nein list, so both string and Boolean flags render the
                    ' same way.
                    c.ValueList = vlCheckbox
                    c.CellAppearance.TextHAlign = HAlign.Center
                    c.Header.Appearance.TextHAlign = HAlign.Center
                Case "druck_scheck_beleg"
                    c.Header.Caption = "als Belegnummer"
                    c.Width = 60
                    c.ValueList = vlCheckbox
                    c.CellAppearance.TextHAlign = HAlign.Center
                    c.Header.Appearance.TextHAlign = HAlign.Center
                Case "verrechkto_ueb"
                    c.Header.Caption = "V-Kto Überweisung"
                    c.Width = 60
                    c.CellAppearance.TextHAlign = HAlign.Right
                    c.Header.Appearance.TextHAlign = HAlign.Right
                    c.Header.ToolTipText = "Verrechnungskonto Überweisung"
                Case "verrechkto_sch"
                    c.Header.Caption = "V-Kto Scheck"
                    c.Width = 60
                    c.CellAppearance.TextHAlign = HAlign.Right
                    c.Header.Appearance.TextHAlign = HAlign.Right
                    c.Header.ToolTipText = "Verrechnungskonto Scheck"
                Case "verrechkto_last"
                    c.Header.Caption = "V-Kto Lastschrift"
                    c.Width = 60
                    c.CellAppearance.TextHAlign = HAlign.Right
                    c.Header.Appearance.TextHAlign = HAlign.Right
                    c.Header.ToolTipText = "Verrechnungskonto Lastschrift"
                Case "verrechkto_fw"
                    c.Header.Caption = "V-Kto Fremdwährung"
                    c.Width = 60
                    c.CellAppearance.TextHAlign = HAlign.Right
                    c.Header.Appearance.TextHAlign = HAlign.Right
                    c.Header.ToolTipText = "Verrechnungskonto Fremdwährung"
                ' Any column not listed above is hidden and also removed from the column chooser,
                ' so users cannot make it visible again from the grid.
                Case Else
                    c.Hidden = True
                    c.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
            End Select
        Next

        ' Visible positions are assigned 0 to 23 in the order of these lines. Each key is looked
        ' up directly, so every one of these columns must exist in the band.
        Dim iPos As Integer = 0
        band.Columns("BANKNR").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("BLZ").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("SWIFT").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("BEZ1").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("BANKKTO").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("IBAN").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("INSTITUTIONSKENNZEICHEN").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("INSTITUTIONSKENNZEICHEN2").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("SACH_KTO").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("XSACH_KTO_BEZ").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("WAEHR").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("MULTILINE_AUFTRAGGEBER").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("BANKKTO_AUSZUG").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("SL_BL").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("BEZ2").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("KZ_VERARB").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("KZ_VERFAHREN").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("SCHECKNR").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("DRUCK_SCHECK").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("DRUCK_SCHECK_BELEG").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("VERRECHKTO_UEB").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("VERRECHKTO_SCH").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("VERRECHKTO_LAST").Header.VisiblePosition = iPos : iPos += 1
        band.Columns("VERRECHKTO_FW").Header.VisiblePosition = iPos : iPos += 1

        ' The saved user layout is loaded only when layout management is on. Because it comes
        ' after the defaults above, it overrides them.
        If ugAnzeige.iBSLayoutVerwalten Then ugAnzeige.iBSLayoutLaden()
        ' Translation runs last, so it also covers captions that came from the saved layout.
        Call iBSTranslate.iBSTranslateGrid(ugGrid)
    End Sub

    ''' <summary>
    ''' With iBSEbene 1 it closes the form. With iBSEbene 2 it reloads the bank of the active row
    ''' and returns to level 1; any other level does nothing.
    ''' </summary>
    Private Sub btnEnde_Click(sender As System.Object, e As System.EventArgs) Handles btnEnde.Click
        ' Stays 0 when no row is active, and LeseFIBANK is then called with 0.
        Dim iBANKNR As Integer = 0

        Try
            Select Case Me.iBSEbene
                Case 1
                    Me.Close()
                Case 2
                    If ugAnzeige.ActiveRow IsNot Nothing Then
                        ' iBSInt converts the cell value of the active row to the bank number
                        ' passed to LeseFIBANK.
                        iBANKNR = iBSInt(ugAnzeige.ActiveRow.Cells("BANKNR").Value)
                    End If
                    LeseFIBANK(iBANKNR)
                    ' The level is set before Ebene is called, so Ebene works with level 1.
                    Me.iBSEbene = 1
                    Ebene()
            End Select
        Catch ex As Exception
            ' Exceptions from closing, reading or switching levels are passed to Fehlermeldung
            ' together with the current stack trace, instead of leaving the click handler.
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

End Class
