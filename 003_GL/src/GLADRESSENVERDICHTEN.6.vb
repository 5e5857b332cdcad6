' Sets up and drives two Infragistics grids used to merge addresses: in ugAdressen the user marks
' one main address (XMAIN) and the addresses to merge into it (XVERDI), and ugVerdichten is a
' read-only grid that highlights those marks. Both grids share one InitializeLayout handler that
' builds the same column set; the grids differ only in filtering, editing and the row-selector
' header. Editing an XMAIN or XVERDI cell in ugAdressen keeps XMAIN on at most one row, commits
' the edited row, then recolours and pins rows in ugVerdichten from their XMAIN and XVERDI values.
' A right-click selects the row under the pointer, and a menu item opens a modal accounts form for
' the active row.
Imports System
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports iBS = CYLARIA.ENTW.iBS

Partial Public Class GLADRESSENVERDICHTEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Handles layout for both grids, so uGrid is compared by reference to pick per-grid settings;
    ''' the CType fails if the sender is not an iBSuGrid.
    ''' </summary>
    Private Sub ugAdressen_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAdressen.InitializeLayout,
        ugVerdichten.InitializeLayout

        '----------------------------------------------------------------------------------
        'Grid-Layout definieren
        '----------------------------------------------------------------------------------
        Dim uGrid As CYLARIA.ENTW.iBS.iBSuGrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

        ' Empty rows fill the visible area; these rows are skipped by the right-click handler, and
        ' CellChange ignores any row that is not a data row.
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

        ' Only ugAdressen allows row filtering; RowFilterMode is still set for both grids.
        If uGrid Is ugAdressen Then
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        ElseIf uGrid Is ugVerdichten Then
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
        End If
        e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False

        ' Band-level editing is allowed only in ugAdressen, and the column loop below narrows it
        ' further so that only XMAIN and XVERDI cells can be edited.
        If uGrid Is ugAdressen Then
            e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
        Else
            e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        End If
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex
        ' ugAdressen gets a column chooser button in the row-selector header, but opening the
        ' chooser is cancelled in ugFelder_BeforeColumnChooserDisplayed and triggers
        ' Loesche_alle_Filter instead, which fits the filter image set for both grids.
        If uGrid Is ugAdressen Then
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
        ElseIf uGrid Is ugVerdichten Then
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
        End If
        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default

        ' One cell and one row at a time can be selected and columns cannot, so ActiveRow is the
        ' single row the other handlers act on.
        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.Single
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard


        ' Called after the override settings are in place and before the per-column setup below.
        iBSuGrid_InitializeFilterRow(uGrid)

        ' False means ascending, so rows start sorted A to Z by NAME1, and NAME1 is also the text
        ' shown as a tip while dragging the scrollbar.
        e.Layout.Bands(0).SortedColumns.Add("NAME1", False)
        e.Layout.Bands(0).ScrollTipField = "NAME1"

        '----------------------------------------------------------------------------------
        'Spalten-Layout des Grids festlegen
        '----------------------------------------------------------------------------------
        'Alle Spalten bearbeitbar -> nein,
        'einige Spalten einblenden und aktivieren
        Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
        ' Every column starts disabled with row-select clicks; the Select then re-enables only
        ' XMAIN and XVERDI, and any key not listed (such as MC, which the menu handler reads)
        ' stays in the data but is hidden and left out of the column chooser.
        For Each column In e.Layout.Bands(0).Columns
            column.CellActivation = Activation.Disabled
            column.CellClickAction = CellClickAction.RowSelect

            ' Keys are compared in lower case, so the case the data source uses for column names
            ' does not matter here.
            Select Case column.Key.ToLower

                Case "xmain"
                    column.Header.Caption = "Hauptadresse"
                    ' EditAndSelectText puts the cell straight into edit mode on click, which is
                    ' what raises ugAdressen_CellChange for these flag columns.
                    column.CellActivation = Activation.AllowEdit
                    column.CellClickAction = CellClickAction.EditAndSelectText
                    ' The flag columns get no filter cell even in ugAdressen, where row filtering
                    ' is otherwise on.
                    column.AllowRowFiltering = DefaultableBoolean.False
                    column.Width = 60
                    column.CellAppearance.TextHAlign = HAlign.Center
                    column.Header.Appearance.TextHAlign = HAlign.Center
                    column.Header.ToolTipText = "Hauptadresse"

                Case "xverdi"
                    column.Header.Caption = "verdichten"
                    column.CellActivation = Activation.AllowEdit
                    column.CellClickAction = CellClickAction.EditAndSelectText
                    column.AllowRowFiltering = DefaultableBoolean.False
                    column.Width = 60
                    column.CellAppearance.TextHAlign = HAlign.Center
                    column.Header.Appearance.TextHAlign = HAlign.Center
                    column.Header.ToolTipText = "Adresse wird in Hauptadresse verdichtet"

                Case "ident"
                    column.Header.Caption = "Adr.Nr."
                    column.Width = 60
                    ' Format "0" shows the address number as a whole number with no decimals or
                    ' grouping.
                    column.Format = "0"
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                    column.Header.ToolTipText = "Adress-Nr."

                Case "name1"
                    column.Header.Caption = "Name 1"
                    column.Width = 150
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                    column.Header.ToolTipText = "Name 1"

                Case "name2"
                    column.Header.Caption = "Name 2"
                    column.Width = 150
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                    column.Header.ToolTipText = "Name 2"

                Case "vname"
                    column.Header.Caption = "Vorname"
                    column.Width = 150
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                    column.Header.ToolTipText = "Vorname"

                Case "str"
                    column.Header.Caption = "Straße"
                    column.Width = 150
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                    column.Header.ToolTipText = "Straße"

                Case "plz_str"
                    column.Header.Caption = "PLZ"
                    column.Width = 60
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                    column.Header.ToolTipText = "Postleitzahl"

                Case "ort"
                    column.Header.Caption = "Ort"
                    column.Width = 150
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                    column.Header.ToolTipText = "Ort"

                Case "status"
                    column.Header.Caption = "Status"
                    column.Width = 80
                    column.CellAppearance.TextHAlign = HAlign.Center
                    column.Header.Appearance.TextHAlign = HAlign.Center
                    column.Header.ToolTipText = "Status"

                Case "xmit_sds"
                    column.Header.Caption = "SDS"
                    column.Width = 80
                    column.CellAppearance.TextHAlign = HAlign.Center
                    column.Header.Appearance.TextHAlign = HAlign.Center
                    column.Header.ToolTipText = "es gibt eine Zuordnung zu SDS-Adresse"

                Case "xanz_fipers"
                    column.Header.Caption = "Anz.PK."
                    column.Width = 80
                    ' Count columns are right-aligned; for example, 3 accounts and 12 accounts
                    ' line up by their last digit.
                    column.CellAppearance.TextHAlign = HAlign.Right
                    column.Header.Appearance.TextHAlign = HAlign.Right
                    column.Header.ToolTipText = "Anzahl Personenkonten"

                Case "xanz_bankverb"
                    column.Header.Caption = "Anz.BV."
                    column.Width = 80
                    column.CellAppearance.TextHAlign = HAlign.Right
                    column.Header.Appearance.TextHAlign = HAlign.Right
                    column.Header.ToolTipText = "Anzahl Bankverbindungen"

                Case "xanz_gladap"
                    column.Header.Caption = "Anz.AP."
                    column.Width = 80
                    column.CellAppearance.TextHAlign = HAlign.Right
                    column.Header.Appearance.TextHAlign = HAlign.Right
                    column.Header.ToolTipText = "Anzahl Ansprechpartner"

                Case "xanz_glfreistellung"
                    column.Header.Caption = "Anz.FS."
                    column.Width = 80
                    column.CellAppearance.TextHAlign = HAlign.Right
                    column.Header.Appearance.TextHAlign = HAlign.Right
                    column.Header.ToolTipText = "Anzahl Freistellungen"

                Case "xanz_glbescheinigung"
                    column.Header.Caption = "Anz.SB."
                    column.Width = 80
                    column.CellAppearance.TextHAlign = HAlign.Right
                    column.Header.Appearance.TextHAlign = HAlign.Right
                    column.Header.ToolTipText = "Anzahl Sonstige Bescheinigungen"

                Case Else
                    column.Hidden = True
                    column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

            End Select

        Next

        'Spalten sortieren
        Dim colindex As Integer = 0
        ' Positions 0 to 15 are given in the listed order, so every one of these 16 keys must
        ' exist in band 0 of both grids; adding a visible column means adding a line here too.
        e.Layout.Bands(0).Columns("XMAIN").Header.VisiblePosition = colindex : colindex += 1
        e.Layout.Bands(0).Columns("XVERDI").Header.VisiblePosition = colindex : colindex += 1
        e.Layout.Bands(0).Columns("IDENT").Header.VisiblePosition = colindex : colindex += 1
        e.Layout.Bands(0).Columns("NAME1").Header.VisiblePosition = colindex : colindex += 1
        e.Layout.Bands(0).Columns("NAME2").Header.VisiblePosition = colindex : colindex += 1
        e.Layout.Bands(0).Columns("VNAME").Header.VisiblePosition = colindex : colindex += 1
        e.Layout.Bands(0).Columns("STR").Header.VisiblePosition = colindex : colindex += 1
        e.Layout.Bands(0).Columns("PLZ_STR").Header.VisiblePosition = colindex : colindex += 1
        e.Layout.Bands(0).Columns("ORT").Header.VisiblePosition = colindex : colindex += 1
        e.Layout.Bands(0).Columns("STATUS").Header.VisiblePosition = colindex : colindex += 1
        e.Layout.Bands(0).Columns("XMIT_SDS").Header.VisiblePosition = colindex : colindex += 1
        e.Layout.Bands(0).Columns("XANZ_FIPERS").Header.VisiblePosition = colindex : colindex += 1
        e.Layout.Bands(0).Columns("XANZ_BANKVERB").Header.VisiblePosition = colindex : colindex += 1
        e.Layout.Bands(0).Columns("XANZ_GLADAP").Header.VisiblePosition = colindex : colindex += 1
        e.Layout.Bands(0).Columns("XANZ_GLFREISTELLUNG").Header.VisiblePosition = colindex : colindex += 1
        e.Layout.Bands(0).Columns("XANZ_GLBESCHEINIGUNG").Header.VisiblePosition = colindex : colindex += 1


        'IDENT auf Monitor sichtbar andernfalls immer sichtbar
        e.Layout.Bands(0).Columns("IDENT").Header.Fixed = True

    End Sub

    ''' <summary>
    ''' Handles both grids; the column chooser is never shown, because e.Cancel is set in both the
    ''' normal path and the error path.
    ''' </summary>
    Private Sub ugFelder_BeforeColumnChooserDisplayed(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeColumnChooserDisplayedEventArgs) Handles ugAdressen.BeforeColumnChooserDisplayed, ugVerdichten.BeforeColumnChooserDisplayed

        Try

            ' The work happens in the Loesche_alle_Filter constructor, given the grid that raised
            ' the event; the instance itself is not kept.
            Dim Loesche_Filter As Loesche_alle_Filter = New Loesche_alle_Filter(CType(sender, iBS.iBSuGrid))
            e.Cancel = True

        Catch ex As Exception
            Dim st = New System.Diagnostics.StackTrace
            ' Errors are handed to Fehlermeldung together with the current stack trace, and the
            ' handler continues instead of rethrowing.
            Dim fehler As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' Right-clicking normally does not change the active row, so it is set here; code that reads
    ''' ActiveRow, such as tsmiSFKT_FibuKonten_Click, then acts on the clicked row.
    ''' </summary>
    Private Sub ugAdressen_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ugAdressen.MouseDown
        If (e.Button = Windows.Forms.MouseButtons.Right) Then
            ' ElementFromPoint returns Nothing when the point lies outside any grid element, which
            ' the next check covers.
            Dim elem As Infragistics.Win.UIElement = If(ugAdressen.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y)), Nothing)
            If (Not (elem) Is Nothing) Then
                ' With True, GetContext also searches parent elements, so a click on a cell or its
                ' text still finds the owning row.
                Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = TryCast(elem.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow), True), Infragistics.Win.UltraWinGrid.UltraGridRow)
                ' Empty filler rows and summary rows are not real data rows and are left
                ' unselected.
                If Not row Is Nothing AndAlso Not row.IsEmptyRow AndAlso Not row.IsSummaryRow Then
                    row.Activated = True
                    row.Selected = True
                End If
            End If
        End If
    End Sub

    Private Sub tsmiSFKT_FibuKonten_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiSFKT_FibuKonten.Click

        Dim frmAdressenKonten As GLADRESSENKONTEN = Nothing

        Try
            ' With no active row the method returns at once; the Finally block still runs but
            ' finds frmAdressenKonten still Nothing.
            If ugAdressen.ActiveRow Is Nothing Then Exit Sub
            frmAdressenKonten = New GLADRESSENKONTEN 'Form Adressenkonten
            ' IDENT, NAME1 and MC are copied into the form before ShowDialog, so they must be set
            ' before the form loads; MC is a hidden column that is still present in the row.
            frmAdressenKonten.EinIDENT = iBSLng(ugAdressen.ActiveRow.Cells("IDENT").Value)
            ' TrimEnd strips trailing padding, so a value like "Meier    " is passed as "Meier".
            frmAdressenKonten.EinNAME1 = iBSStr(ugAdressen.ActiveRow.Cells("NAME1").Value).TrimEnd()
            frmAdressenKonten.EinMC = iBSStr(ugAdressen.ActiveRow.Cells("MC").Value).TrimEnd()


            ' ShowDialog blocks until the form closes; afterwards, or if an exception occurs,
            ' Finally closes and disposes it.
            frmAdressenKonten.ShowDialog()
        Catch ex As Exception
            Dim st = New System.Diagnostics.StackTrace
            Dim fehler As Fehlermeldung = New Fehlermeldung(st, ex, False, "")

        Finally
            If frmAdressenKonten IsNot Nothing Then
                frmAdressenKonten.Close()
                frmAdressenKonten.Dispose()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Fires on each edit of a cell in ugAdressen, before the value is committed to the row.
    ''' </summary>
    Private Sub ugAdressen_CellChange(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugAdressen.CellChange
        Try

            ' Filter rows and empty rows also raise CellChange and are ignored.
            If Not e.Cell.Row.IsDataRow Then Return
            Dim DESSENFelder As String
            ' Keys are upper-cased so that only XMAIN and XVERDI reach the update and recolour
            ' steps; any other column returns early.
            DESSENFelder = e.Cell.Column.Key.ToUpper
            'Von den Markierung zwischen der HAuptnadresse und der zu verdichtenden Nummer kann nur jeweils eine angemarkert werden, d.h. hier gibt's nur 1 Hauptadresse*. *Gibt es keine hast du erst mal die aktuelle
            Select Case DESSENFelder
                Case "XMAIN"      'Dummy Spalte für Shirmerbild
                    ' The cell's Text is read rather than its Value, since the new checkbox state
                    ' is still in the editor during CellChange.
                    If iBSBool(e.Cell.Text) Then 'es wurde das Hauptaddress Logo gechecked!
                        ' A row cannot be both the main address and one being merged, so its
                        ' XVERDI is cleared and locked.
                        e.Cell.Row.Cells("XVERDI").Value = False 'sich selber sicherheitshalbe entmarkeiren
                        e.Cell.Row.Cells("XVERDI").Activation = Activation.Disabled
                        ' Any other row with XMAIN set is unmarked and committed, so at most one
                        ' main address remains; for example, if row A is main and the user ticks
                        ' row B, A loses XMAIN and its XVERDI becomes editable again.
                        For Each TAdressen As UltraGridRow In CType(Me.ugAdressen, iBS.iBSuGrid).Rows
                            ' The rows are compared with ActiveRow, which is the row being edited
                            ' because clicking a cell selects its row.
                            If TAdressen IsNot Me.ugAdressen.ActiveRow Then
                                If iBSBool(TAdressen.Cells("XMAIN").Value) Then
                                    TAdressen.Cells("XMAIN").Value = False 'alle anderen Zellen mit und damit die Hauptadressenmarkierung entfernen
                                    TAdressen.Update()
                                    TAdressen.Cells("XVERDI").Activation = Activation.AllowEdit
                                End If
                            End If
                        Next
                    Else  'es wurde 'nicht' Hauptaddressen gebvörsen d.h die Verdichtungsmakierung hier freischalten
                        ' Unticking the main flag makes the row available for merging again.
                        e.Cell.Row.Cells("XVERDI").Activation = Activation.AllowEdit
                    End If
                ' XVERDI needs no cross-row checks; it falls through to the commit and recolour
                ' below.
                Case "XVERDI"
                    'hier ist mal gar nichts
                Case Else
                    Return
            End Select
            ' Commits the edited row before ugVerdichten is read, so the loop below sees the new
            ' flag values.
            e.Cell.Row.Update()
            'Hier alle Felder gleich im unteren Grid setzen
            'ich will nochmal sehen was zu wem vedichtet wird.
            For Each TAdressen As UltraGridRow In CType(Me.ugVerdichten, iBS.iBSuGrid).Rows
                ' XMAIN is tested first, so a row with both flags counts as the main address: it
                ' is pinned with Fixed and coloured yellow.
                If Not TAdressen.IsFilteredOut AndAlso iBSBool(TAdressen.Cells("XMAIN").Value) Then 'den Hauptadressendatensatz markieren, der rechts in der Liste zu bleiben hat
                    TAdressen.Fixed = True : TAdressen.Appearance.BackColor = Color.Yellow
                ElseIf Not TAdressen.IsFilteredOut AndAlso iBSBool(TAdressen.Cells("XVERDI").Value) Then '+--->>die verdichtende Nummer markieren, die aus der Liste entfernt werden kann
                    ' Rows being merged turn light green, but their Fixed state is not changed.
                    TAdressen.Appearance.BackColor = Color.LightGreen
                Else
                    ' Rows that are filtered out or have neither flag are unpinned and get back
                    ' the default background.
                    TAdressen.Fixed = False : TAdressen.Appearance.BackColor = Color.Empty
                End If
            Next

        Catch ex As Exception
            ' Any error in the update is reported through Fehlermeldung, so an edit never stops
            ' the form.
            Dim st = New System.Diagnostics.StackTrace
            Dim fehler As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

End Class
