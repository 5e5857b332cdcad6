' Sets up a two-level assignment grid, handles address lookup and expand/collapse, and opens the
' copy and assign dialogs for this user form. Band 0 has one row per VERFAHREN, and band 1 has
' rows per FIRMA with a level and two menu columns. The layout handler fixes captions, editability
' and column order for both bands once. The row handler then styles each row as it is bound and
' gives each band 1 row its own menu dropdown, filtered from dtMENNAME by that row's VERFAHREN.
' Every handler passes exceptions to Fehlermeldung with the current stack trace and does not
' rethrow them.
Imports Infragistics
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLBENUTZER
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Sets the grid up as mostly read-only: rows cannot be added or deleted, and only the columns
    ''' opened up in the loops below accept edits.
    ''' </summary>
    Private Sub ugZuordnung_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugZuordnung.InitializeLayout
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate

        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        ' Filtering covers all rows of a band, and clicking a header sorts by that one column.
        e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

        e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver

        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True

        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement

        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

        ' HeaderStyle is assigned a second time here, so Standard is the value in effect.
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        ' Running counter that hands out consecutive visible positions in both column-order
        ' blocks.
        Dim potl As Integer
        Call UltraGridModule.iBSuGrid_InitializeFilterRow(ugZuordnung)
        ' False means ascending, so parent rows are ordered by VERFAHREN.
        e.Layout.Bands(0).SortedColumns.Add("VERFAHREN", False)
        e.Layout.Bands(0).ScrollTipField = "T_VERFAHREN"
        e.Layout.Bands(0).Override.RowSpacingBefore = 2

        ' Every column starts disabled and outside the Tab order, and each case turns editing back
        ' on only where it applies. Keys are lowercased before matching, so the casing of the
        ' bound column names does not matter. Any column not listed is hidden and left out of the
        ' column chooser.
        For Each column As UltraGridColumn In e.Layout.Bands(0).Columns
            column.CellActivation = Activation.Disabled
            column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
            column.TabStop = False
            Select Case column.Key.ToLower
                Case "xzu"
                    column.Header.Caption = ""
                    column.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                    ' The checkbox is the only editable cell in band 0.
                    column.CellActivation = Activation.AllowEdit
                    column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                    column.TabStop = True
                    column.Width = 25
                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    column.Header.ToolTipText = "Verfahren wird zugeordnet"

                Case "verfahren"
                    column.Header.Caption = "Vf."
                    column.Width = 50
                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    column.Header.ToolTipText = "Verfahrenkürzel"

                Case "t_verfahren"
                    column.Header.Caption = "Verfahren"
                    column.Width = 250
                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    column.Header.ToolTipText = "Verfahren"

                Case Else
                    column.Hidden = True
                    column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
            End Select
        Next

        ' Places XZU, VERFAHREN and T_VERFAHREN at positions 0, 1 and 2, so these three keys must
        ' exist in band 0.
        potl = 0
        e.Layout.Bands(0).Columns("XZU").Header.VisiblePosition = potl : potl = potl + 1
        e.Layout.Bands(0).Columns("VERFAHREN").Header.VisiblePosition = potl : potl = potl + 1
        e.Layout.Bands(0).Columns("T_VERFAHREN").Header.VisiblePosition = potl : potl = potl + 1

        ' Resizing a column in one group of child rows resizes it in every group.
        e.Layout.Bands(1).Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized

        ' Child rows are sorted ascending by FIRMA.
        e.Layout.Bands(1).SortedColumns.Add("FIRMA", False)
        e.Layout.Bands(1).ScrollTipField = "T_FIRMA"
        For Each column As UltraGridColumn In e.Layout.Bands(1).Columns
            column.CellActivation = Activation.Disabled
            column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
            column.TabStop = False
            Select Case column.Key.ToLower
                Case "xzu"
                    column.Header.Caption = ""
                    column.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                    column.CellActivation = Activation.AllowEdit
                    column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                    column.TabStop = True
                    column.Width = 25
                    ' The child checkbox gets no filter cell.
                    column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    column.Header.ToolTipText = "Firma wird zugeordnet"


                Case "firma"
                    column.Header.Caption = "Fa."
                    column.Width = 60
                    ' For a numeric FIRMA this pads to three digits, e.g. 7 is shown as 007.
                    column.Format = "000"
                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    column.Header.ToolTipText = "Firma"

                Case "t_firma"
                    column.Header.Caption = "Bezeichnung"
                    column.Width = 180
                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    column.Header.ToolTipText = "Bezeichnung"

                ' Level is a single character, and casing turns input to upper case, e.g. typing a
                ' stores A.
                Case "userlevel"
                    column.Header.Caption = "L."
                    column.Width = 40
                    column.MaxLength = 1
                    column.CellActivation = Activation.AllowEdit
                    column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                    column.TabStop = True
                    column.CharacterCasing = CharacterCasing.Upper
                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    column.Header.ToolTipText = "Level"

                Case "menname_dotnet"
                    column.Header.Caption = "Menü (Dotnet)"
                    column.Width = 100
                    ' DropDownList only accepts entries from the cell's value list, which
                    ' InitializeRow assigns to each row separately.
                    column.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
                    column.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                    column.CellActivation = Activation.AllowEdit
                    column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                    column.TabStop = True
                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    column.Header.ToolTipText = "Menüname für Dotnet-Programme"

                Case "menname"
                    column.Header.Caption = "Menü"
                    column.Width = 100
                    column.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
                    column.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                    column.CellActivation = Activation.AllowEdit
                    column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                    column.TabStop = True
                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    column.Header.ToolTipText = "Menüname"

                Case Else
                    column.Hidden = True
                    column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

            End Select
        Next

        ' Band 1 order is XZU 0, FIRMA 1, T_FIRMA 2, USERLEVEL 3, MENNAME_DOTNET 4, MENNAME 5.
        potl = 0
        e.Layout.Bands(1).Columns("XZU").Header.VisiblePosition = potl : potl = potl + 1
        e.Layout.Bands(1).Columns("FIRMA").Header.VisiblePosition = potl : potl = potl + 1
        e.Layout.Bands(1).Columns("T_FIRMA").Header.VisiblePosition = potl : potl = potl + 1
        e.Layout.Bands(1).Columns("USERLEVEL").Header.VisiblePosition = potl : potl = potl + 1
        e.Layout.Bands(1).Columns("MENNAME_DOTNET").Header.VisiblePosition = potl : potl = potl + 1
        e.Layout.Bands(1).Columns("MENNAME").Header.VisiblePosition = potl : potl = potl + 1

        ' Called last, once all captions and tooltips above are in place.
        Call iBSTranslateGrid(ugZuordnung)
    End Sub

    ''' <summary>
    ''' Runs for each row as it is initialized, and the band index decides between parent and child
    ''' handling.
    ''' </summary>
    Private Sub ugZuordnung_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugZuordnung.InitializeRow
        Try
            Select Case e.Row.Band.Index
                Case 0
                    ' Only parent rows with VERFAHREN AD or AV are expanded and keep their
                    ' checkbox. In every other parent row the XZU cell is hidden, so it cannot be
                    ' ticked. All parent rows get a light gray background either way.
                    If e.Row.Cells("VERFAHREN").Value.ToString = "AD" OrElse e.Row.Cells("VERFAHREN").Value.ToString = "AV" Then
                        e.Row.Expanded = True
                    Else
                        e.Row.Cells("XZU").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Hidden
                    End If
                    e.Row.Appearance.BackColor = Color.LightGray

                Case 1
                    ' Builds a fresh list for each child row, because the allowed menu names
                    ' depend on that row's VERFAHREN.
                    Dim VL As New ValueList
                    ' The first entry has value Nothing and shows as a blank, so a menu choice can
                    ' be cleared.
                    VL.ValueListItems.Add(Nothing, " ")
                    ' Filters the shared default view of dtMENNAME, e.g. a row with VERFAHREN AD
                    ' sees only names whose VERFAHREN is AD. The filter stays on that view after
                    ' the handler returns.
                    dtMENNAME.DefaultView.RowFilter = "VERFAHREN='" & iBSStr(e.Row.Cells("VERFAHREN").Value) & "'"
                    For iji As Integer = 0 To dtMENNAME.DefaultView.Count - 1
                        ' Value and display text are the same trimmed NAME.
                        VL.ValueListItems.Add(iBSStr(dtMENNAME.DefaultView(iji).Item("NAME")).TrimEnd, iBSStr(dtMENNAME.DefaultView(iji).Item("NAME")).TrimEnd)
                    Next
                    ' Both menu columns share the same list object.
                    e.Row.Cells("MENNAME").ValueList = VL
                    e.Row.Cells("MENNAME_DOTNET").ValueList = VL
            End Select
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
        End Try

    End Sub

    Private Sub btnAdresse_Click(sender As Object, e As EventArgs) Handles btnAdresse.Click
        Dim GLADRESSEN As GLADRESSEN = Nothing
        Try
            ' Does nothing while events are suppressed or when dtADUSER holds no rows.
            If KeineEvents = True Then Exit Sub
            If dtADUSER.Rows.Count = 0 Then Exit Sub
            ' Below level 2 the dialog needs a non-blank user name. With one, the form is raised
            ' to level 2 through Ebene before continuing; with a blank name the click is ignored.
            If iBSEbene < 2 Then
                If uteBENUTZER.Text.TrimEnd <> "" Then
                    iBSEbene = 2
                    Call Ebene()
                Else
                    Exit Sub
                End If
            End If
            GLADRESSEN = New GLADRESSEN
            ' Opens the address dialog in return mode, starting from the address ID currently in
            ' uneREF_ADR.
            GLADRESSEN.EinMitRueckgabe = True
            GLADRESSEN.EinRueckIDENT = iBSLng(uneREF_ADR.Value)
            ' Only OK copies the chosen ID and the trimmed name, street, postcode and city back
            ' into the form; any other result leaves the fields as they were.
            If GLADRESSEN.ShowDialog = DialogResult.OK Then
                uneREF_ADR.Value = GLADRESSEN.EinRueckIDENT
                uteAdresseNAME1.Text = iBSStr(GLADRESSEN.RueckdrGLADRES.Item("NAME1")).TrimEnd
                uteAdresseSTR.Text = iBSStr(GLADRESSEN.RueckdrGLADRES.Item("STR")).TrimEnd
                uteAdressePLZ_STR.Text = iBSStr(GLADRESSEN.RueckdrGLADRES.Item("PLZ_STR")).TrimEnd
                uteAdresseORT.Text = iBSStr(GLADRESSEN.RueckdrGLADRES.Item("ORT")).TrimEnd
            End If
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
        Finally
            ' Runs after OK, cancel or an exception, so the dialog is always closed and disposed.
            If Not GLADRESSEN Is Nothing Then
                GLADRESSEN.Close()
                GLADRESSEN.Dispose()
                GLADRESSEN = Nothing
            End If
        End Try
    End Sub

    Private Sub tsmiEXPAND_Click(sender As Object, e As EventArgs) Handles tsmiEXPAND.Click
        Try
            ' False limits expansion to the top-level rows, which with two bands is enough to show
            ' every child row.
            ugZuordnung.Rows.ExpandAll(False)
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiCOLLAPSE_Click(sender As Object, e As EventArgs) Handles tsmiCOLLAPSE.Click
        Try
            ' Collapses the top-level rows in the same way, hiding all child rows.
            ugZuordnung.Rows.CollapseAll(False)
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiBenutzerKopieren_Click(sender As Object, e As EventArgs) Handles tsmiBenutzerKopieren.Click
        Dim GLBENUTZERKOPIEREN As GLBENUTZERKOPIEREN = Nothing
        Try
            GLBENUTZERKOPIEREN = New GLBENUTZERKOPIEREN
            ' The dialog result is not checked, so the steps after it run even if the dialog is
            ' cancelled.
            GLBENUTZERKOPIEREN.ShowDialog()
            ' Sets level 99, reruns the SUCHEN search and applies the level through Ebene, then
            ' triggers the save button, all in that order.
            Me.iBSEbene = 99
            Call Me.InitSuchen("SUCHEN")
            Call Me.Ebene()
            btnSpeichern.PerformClick()
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
        Finally
            If Not GLBENUTZERKOPIEREN Is Nothing Then
                GLBENUTZERKOPIEREN.Close()
                GLBENUTZERKOPIEREN.Dispose()
                GLBENUTZERKOPIEREN = Nothing
            End If
        End Try
    End Sub

    Private Sub tsmiBenutzerZuordnen_Click(sender As Object, e As EventArgs) Handles tsmiBenutzerZuordnen.Click
        Dim GLBENUTZERZUORDNEN As GLBENUTZERZUORDNEN = Nothing
        Try
            GLBENUTZERZUORDNEN = New GLBENUTZERZUORDNEN
            ' As with copying, the result is ignored, and the same level 99, search, Ebene and
            ' save sequence follows.
            GLBENUTZERZUORDNEN.ShowDialog()
            Me.iBSEbene = 99
            Call Me.InitSuchen("SUCHEN")
            Call Me.Ebene()
            btnSpeichern.PerformClick()
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
        Finally
            ' Closes and disposes the assign dialog on every path.
            If Not GLBENUTZERZUORDNEN Is Nothing Then
                GLBENUTZERZUORDNEN.Close()
                GLBENUTZERZUORDNEN.Dispose()
                GLBENUTZERZUORDNEN = Nothing
            End If
        End Try
    End Sub

End Class
