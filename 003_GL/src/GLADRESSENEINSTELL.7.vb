' Sets up three editable grids on the form (countries in ugLand, languages in ugSprache,
' industries in ugBranche) through their InitializeLayout and InitializeRow events. Each layout
' handler adds an unbound "XLOE" button column with a trash icon and applies the same grid-wide
' settings. It then sorts by the key column, first disables every column and then re-enables only
' the listed ones, hiding the rest, and finally fixes the left-to-right order. Each row handler
' lets the key column be edited only in the add-row at the top, so the key of an existing record
' stays read-only. The country layout also builds two dropdown value lists, one for languages from
' a parameter record and one for currencies of the current company.
Partial Public Class GLADRESSENEINSTELL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Configures the country grid when its layout is initialized. It adds the delete button
    ''' column, sets grid behaviour, builds the language and currency lookups, configures the known
    ''' columns and orders them. Any exception is reported through Fehlermeldung and ends the
    ''' handler, leaving the layout only partly configured.
    ''' </summary>
    Private Sub ugLand_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugLand.InitializeLayout
        Try
            Dim iSpaltenangezeigt As Integer
            Dim row As DataRow = Nothing
            Dim sEinzelBEZ As String = ""
            Dim sAngezeigterText As String = ""
            Dim sEinzelDATEN As String = ""

            ' The unbound XLOE column has to exist before the column loop and the VisiblePosition
            ' block below; otherwise Columns("XLOE") there would throw and the handler would jump
            ' to the Catch.
            e.Layout.Bands(0).Columns.Add("XLOE")
            e.Layout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            e.Layout.UseFixedHeaders = True
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            ' New records are entered only through the fixed add-row on top. Built-in row deletion
            ' is switched off, so removing a row is left to whatever handles the XLOE button.
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.FixedAddRowOnTop
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
            ' Synchronized sizing makes a width change in one column header apply across the band.
            e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
            e.Layout.Override.HeaderStyle = Global.Infragistics.Win.HeaderStyle.Default
            e.Layout.Override.RowAlternateAppearance.BackColor = Drawing.Color.Gainsboro
            e.Layout.Override.CellAppearance.BorderColor = Drawing.Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Drawing.Color.Silver

            With e.Layout.Bands(0)
                ' The second argument is the descending flag, so False sorts ascending by LKZ. If
                ' the bound data has no LKZ column, Columns("LKZ") throws here and the rest of the
                ' layout is skipped.
                .SortedColumns.Add(.Columns("LKZ"), False)
            End With

            'ValueList für Sprachen wird benötigt
            Dim vlSpr As New Infragistics.Win.ValueList
            ' The language list comes from one parameter record keyed by "SPRACHE". Its DATEN
            ' field holds all entries as one text. If no record is found, vlSpr stays empty and
            ' the SPR dropdown offers nothing.
            row = DBZugriff.GetGLPARAM_1ROW(0, "SPRACHE", "#")
            If row IsNot Nothing Then
                sAngezeigterText = row("DATEN").ToString
                ' The loop stops only once sAngezeigterText is blank, so it depends on
                ' GetErstesItem removing each item it extracts from the text passed in. Otherwise
                ' the same item would be read forever.
                Do While sAngezeigterText.Trim <> "" '-----Bis alle Daten eingefügt sind
                    UFModule.GetErstesItem(sAngezeigterText, sEinzelDATEN, sEinzelBEZ)   'Einen Einzelwert aus angezeigtem Text ermitteln
                    ' Items whose value part is blank are dropped. The value becomes the stored
                    ' cell value and the second part becomes the text shown in the dropdown.
                    If sEinzelDATEN.Trim <> "" Then vlSpr.ValueListItems.Add(sEinzelDATEN, sEinzelBEZ)   'Wenn Wert nicht leer ist -> Einfügen in ValueList
                Loop
            End If

            'ValueList für Währung wird benötigt
            Dim vlCurr As New Infragistics.Win.ValueList
            ' The currencies are loaded for the current company. Values are stored as integers via
            ' telleRioInt, so FW_CODE cells must hold the matching integer to display the
            ' description. TrimEnd removes trailing blanks from the description.
            Dim dt As DataTable = DBZugriff.GetGLFW_CODE(iBSVariable.GLDLLVar.Firma)
            ' dt must not be Nothing: For Each over a missing table throws, the Catch reports it,
            ' and no column in the grid gets configured.
            For Each dr As DataRow In dt.Rows
                ' iBSInt and iBSStr turn the raw field values into the integer value and
                ' description used here. Only trailing blanks are cut from the description, so
                ' leading blanks remain visible.
                vlCurr.ValueListItems.Add(GLModule.iBSInt(dr("FW_CODE")), GLModule.iBSStr(dr("BEZ")).TrimEnd)
            Next

            ' Every column starts disabled and out of the tab order. Only the cases below switch
            ' individual columns back to editable tab stops, so any new data column stays locked
            ' unless it gets its own Case.
            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                col.TabStop = False

                ' Keys are compared in upper case, so a data column named "lkz" or "Lkz" still
                ' matches "LKZ".
                Select Case col.Key.ToUpper
                    Case "XLOE"
                        col.Header.Caption = ""
                        col.Width = 25
                        col.TabStop = False
                        ' The delete column is shown as a button in every row; its cells hold no
                        ' data, only the trash image from the project resources.
                        col.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                        col.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                        col.CellButtonAppearance.Image = My.Resources.trash_16
                        col.CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.ToolTipText = "Land löschen"
                    Case "LKZ"
                        col.Header.Caption = "Land"
                        col.Width = 60
                        ' Country codes are limited to three characters and converted to upper
                        ' case as they are typed. This matches the ascending sort on LKZ set
                        ' above.
                        col.MaxLength = 3
                        col.CharacterCasing = CharacterCasing.Upper
                        col.TabStop = True
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                        ' Column-level AllowEdit is only the default. ugLand_InitializeRow
                        ' overrides it per row and locks LKZ again for every row that is not the
                        ' add-row.
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "BEZ"
                        col.Header.Caption = "Bezeichnung"
                        col.Width = 150
                        col.MaxLength = 35
                        col.TabStop = True
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "KZ_LAND"
                        col.Header.Caption = "Inland/EU/Drittland"
                        col.Width = 200
                        ' The form's uosKZ_LAND control acts as the editor for this column, so the
                        ' choices offered come from that control and not from a value list.
                        col.EditorComponent = uosKZ_LAND
                        col.TabStop = True
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "SPR"
                        col.Header.Caption = "Sprache"
                        col.Width = 120
                        ' DropDownList limits the cell to the entries of vlSpr. A stored language
                        ' value with no matching entry has no list item to select.
                        col.ValueList = vlSpr
                        col.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
                        col.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                        col.TabStop = True
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "FW_CODE"
                        col.Header.Caption = "Währung"
                        col.Width = 120
                        ' Same pattern as SPR, but the list values are the integers added from dt.
                        ' A cell holding the code in another type will not line up with an item.
                        col.ValueList = vlCurr
                        col.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
                        col.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                        col.TabStop = True
                        col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case Else
                        ' Any column from the data source not named above is hidden. It still
                        ' exists in the band and can be read in code.
                        col.Hidden = True
                End Select
            Next

            ' iSpaltenangezeigt starts at 0, giving XLOE 0, LKZ 1, BEZ 2, KZ_LAND 3, SPR 4 and
            ' FW_CODE 5. If any of these columns is missing, its lookup throws and the positions
            ' after it are not set.
            e.Layout.Bands(0).Columns("XLOE").Header.VisiblePosition = iSpaltenangezeigt
            iSpaltenangezeigt += 1
            e.Layout.Bands(0).Columns("LKZ").Header.VisiblePosition = iSpaltenangezeigt
            iSpaltenangezeigt += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = iSpaltenangezeigt
            iSpaltenangezeigt += 1
            e.Layout.Bands(0).Columns("KZ_LAND").Header.VisiblePosition = iSpaltenangezeigt
            iSpaltenangezeigt += 1
            e.Layout.Bands(0).Columns("SPR").Header.VisiblePosition = iSpaltenangezeigt
            iSpaltenangezeigt += 1
            e.Layout.Bands(0).Columns("FW_CODE").Header.VisiblePosition = iSpaltenangezeigt
            ' This last increment leaves the counter at 6, a value nothing later reads.
            iSpaltenangezeigt += 1
        Catch ex As Exception
            ' Creating Fehlermeldung with the stack trace and exception is the only error
            ' handling. The handler then returns, and the grid keeps whatever settings were
            ' applied before the failure.
            Dim ef As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs for each row the grid initializes. In the add-row LKZ becomes an editable tab stop; in
    ''' every other row it is disabled and skipped by Tab, so a saved country code cannot be edited
    ''' in place.
    ''' </summary>
    Private Sub ugLand_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugLand.InitializeRow
        Try
            If e.Row.IsAddRow Then
                e.Row.Cells("LKZ").TabStop = Infragistics.Win.DefaultableBoolean.True
                e.Row.Cells("LKZ").Activation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
            Else
                e.Row.Cells("LKZ").TabStop = Infragistics.Win.DefaultableBoolean.False
                e.Row.Cells("LKZ").Activation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            End If
        Catch ex As Exception
            Dim ef As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same layout pattern as the country grid, but for languages, with SPRACHE as the key and
    ''' BEZEICHNUNG as the description. There is no Try here, so a missing SPRACHE or BEZEICHNUNG
    ''' column raises out of the event instead of going to Fehlermeldung.
    ''' </summary>
    Private Sub ugSprache_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugSprache.InitializeLayout
        Dim iSpaltenangezeigt As Integer

        e.Layout.Bands(0).Columns.Add("XLOE")
        e.Layout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.FixedAddRowOnTop
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
        e.Layout.Override.HeaderStyle = Global.Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Drawing.Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Drawing.Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Drawing.Color.Silver

        With e.Layout.Bands(0)
            ' Ascending sort by language code, since the descending flag is False.
            .SortedColumns.Add(.Columns("SPRACHE"), False)
        End With

        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            col.TabStop = False

            Select Case col.Key.ToUpper
                Case "XLOE"
                    col.Header.Caption = ""
                    col.Width = 25
                    col.TabStop = False
                    col.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                    col.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                    col.CellButtonAppearance.Image = My.Resources.trash_16
                    col.CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    col.Header.ToolTipText = "Sprache löschen"
                Case "SPRACHE"
                    col.Header.Caption = "Sprache"
                    col.Width = 80
                    ' Language codes take at most three characters and are upper-cased while
                    ' typing, as country codes are.
                    col.MaxLength = 3
                    col.CharacterCasing = CharacterCasing.Upper
                    col.TabStop = True
                    col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "BEZEICHNUNG"
                    col.Header.Caption = "Bezeichnung"
                    ' Width 1 is only a starting size. BEZEICHNUNG ends up as the last visible
                    ' column, so ExtendLastColumn widens it to fill the remaining grid width.
                    col.Width = 1
                    col.MaxLength = 35
                    col.TabStop = True
                    col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case Else
                    col.Hidden = True
            End Select
        Next

        ' Gives XLOE position 0, SPRACHE 1 and BEZEICHNUNG 2, which puts BEZEICHNUNG last for the
        ' autofit above.
        e.Layout.Bands(0).Columns("XLOE").Header.VisiblePosition = iSpaltenangezeigt
        iSpaltenangezeigt += 1
        e.Layout.Bands(0).Columns("SPRACHE").Header.VisiblePosition = iSpaltenangezeigt
        iSpaltenangezeigt += 1
        e.Layout.Bands(0).Columns("BEZEICHNUNG").Header.VisiblePosition = iSpaltenangezeigt
        iSpaltenangezeigt += 1
    End Sub

    ''' <summary>
    ''' Key locking for the language grid: SPRACHE is editable and tabbable only in the add-row, and
    ''' disabled in every existing row.
    ''' </summary>
    Private Sub ugSprache_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugSprache.InitializeRow
        Try
            If e.Row.IsAddRow Then
                e.Row.Cells("SPRACHE").TabStop = Infragistics.Win.DefaultableBoolean.True
                e.Row.Cells("SPRACHE").Activation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
            Else
                e.Row.Cells("SPRACHE").TabStop = Infragistics.Win.DefaultableBoolean.False
                e.Row.Cells("SPRACHE").Activation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            End If
        Catch ex As Exception
            Dim ef As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Layout for the industry grid, with BRANCHE_NR as the key and BRANCHE_BEZ as the description;
    ''' it has the same structure as the language grid. It also has no Try, so a missing BRANCHE_NR
    ''' or BRANCHE_BEZ column raises out of the event.
    ''' </summary>
    Private Sub ugBranche_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugBranche.InitializeLayout
        Dim iSpaltenangezeigt As Integer

        e.Layout.Bands(0).Columns.Add("XLOE")
        e.Layout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.FixedAddRowOnTop
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
        e.Layout.Override.HeaderStyle = Global.Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Drawing.Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Drawing.Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Drawing.Color.Silver

        With e.Layout.Bands(0)
            ' Ascending sort by BRANCHE_NR, using whatever data type that column has in the bound
            ' source.
            .SortedColumns.Add(.Columns("BRANCHE_NR"), False)
        End With

        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            col.TabStop = False

            Select Case col.Key.ToUpper
                Case "XLOE"
                    col.Header.Caption = ""
                    col.Width = 25
                    col.TabStop = False
                    col.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                    col.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                    col.CellButtonAppearance.Image = My.Resources.trash_16
                    col.CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    col.Header.ToolTipText = "Branche löschen"
                Case "BRANCHE_NR"
                    col.Header.Caption = "Branche"
                    col.Width = 80
                    ' Unlike LKZ and SPRACHE, no CharacterCasing is set, so industry numbers keep
                    ' the case they were typed in; only the length is limited to three characters.
                    col.MaxLength = 3
                    col.TabStop = True
                    col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "BRANCHE_BEZ"
                    col.Header.Caption = "Bezeichnung"
                    ' Same width-1 trick as BEZEICHNUNG: as the last visible column, BRANCHE_BEZ
                    ' is stretched by ExtendLastColumn.
                    col.Width = 1
                    col.MaxLength = 35
                    col.TabStop = True
                    col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case Else
                    col.Hidden = True
            End Select
        Next

        ' Gives XLOE position 0, BRANCHE_NR 1 and BRANCHE_BEZ 2.
        e.Layout.Bands(0).Columns("XLOE").Header.VisiblePosition = iSpaltenangezeigt
        iSpaltenangezeigt += 1
        e.Layout.Bands(0).Columns("BRANCHE_NR").Header.VisiblePosition = iSpaltenangezeigt
        iSpaltenangezeigt += 1
        e.Layout.Bands(0).Columns("BRANCHE_BEZ").Header.VisiblePosition = iSpaltenangezeigt
        iSpaltenangezeigt += 1
    End Sub

    ''' <summary>
    ''' Key locking for the industry grid: BRANCHE_NR can be entered only in the add-row and stays
    ''' disabled in every existing row, overriding the column-level AllowEdit.
    ''' </summary>
    Private Sub ugBranche_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugBranche.InitializeRow
        Try
            If e.Row.IsAddRow Then
                e.Row.Cells("BRANCHE_NR").TabStop = Infragistics.Win.DefaultableBoolean.True
                e.Row.Cells("BRANCHE_NR").Activation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
            Else
                e.Row.Cells("BRANCHE_NR").TabStop = Infragistics.Win.DefaultableBoolean.False
                e.Row.Cells("BRANCHE_NR").Activation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            End If
        Catch ex As Exception
            Dim ef As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

End Class
