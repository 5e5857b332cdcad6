' Configures and handles the grids of an address-settings form. The InitializeLayout handlers fix
' each grid's behaviour, sort order, visible columns and their order, and leave only the
' description or salutation columns editable. The ClickCellButton handlers react to the XLOE
' button column after a yes/no prompt, in two different ways. Subgroups are only flagged: XLOE is
' set to "X" and can be cleared again. The Anrede, Land, Sprache, Branche, TAETIG and XI rows are
' removed from their grid. Most handlers end by setting iBSEbene to 2 and then calling Ebene, and
' every exception is caught and handed to Fehlermeldung instead of propagating.
Option Strict Off
Option Explicit On
Imports VS.DTA.DB
Imports VS.DTA.DB.DBLES
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Public Class GLADRESSENEINSTELL
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Dims"

#End Region

#Region "iBS-Spezifische Events/Funktionen"

#Region "Ebene 1 Click"

    ''' <summary>
    ''' Lays out the groups grid. The add row is fixed, with its own buttons, and the grid's own
    ''' delete is switched off, so removal is left to the XLOE button column. Only BEZ is editable.
    ''' </summary>
    Private Sub ugGruppen_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugGruppen.InitializeLayout
        With e.Layout
            .TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            .UseFixedHeaders = True
            .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
            .EmptyRowSettings.ShowEmptyRows = True
            .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
            .Override.AllowAddNew = AllowAddNew.FixedAddRowWithButtons
            .Override.AllowDelete = DefaultableBoolean.False
            .Override.AllowUpdate = DefaultableBoolean.True
            .Override.AllowColSizing = AllowColSizing.Synchronized
            .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
            .Override.SelectTypeCell = SelectType.Single
            .Override.SelectTypeCol = SelectType.None
            .Override.SelectTypeRow = SelectType.None
            .Override.HeaderClickAction = HeaderClickAction.SortSingle
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
            .Override.RowAlternateAppearance.BackColor = Color.Gainsboro
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver


            ' The False argument means not descending, so the rows start in ascending order of
            ' BEZ. A header click can re-sort them because HeaderClickAction is SortSingle.
            .Bands(0).SortedColumns.Add(.Bands(0).Columns("BEZ"), False)

            ' Alle Spalten gesperrt
            Dim i As Integer
            ' Every column is first locked to ActivateOnly and taken out of the tab order, and the
            ' Select Case then reopens only BEZ. Any column of the bound data not named in a Case
            ' is hidden, so a new data column stays invisible until a Case is added for it.
            For Each ugcolumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Bands(0).Columns
                ugcolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                ugcolumn.TabStop = False

                Select Case ugcolumn.Key.ToUpper
                    Case "XLOE"
                        ugcolumn.Header.Caption = "lö?"
                        ' MinWidth and MaxWidth are set equal to Width, so neither the user nor
                        ' ResizeAllColumns can change the button column from 25.
                        ugcolumn.Width = 25
                        ugcolumn.MinWidth = ugcolumn.Width
                        ugcolumn.MaxWidth = ugcolumn.Width
                        ugcolumn.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                        ugcolumn.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                        ugcolumn.CellButtonAppearance.Image = My.Resources.trash_16
                        ugcolumn.CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center

                        ugcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ugcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center

                    Case "BEZ"
                        ugcolumn.Header.Caption = "Bezeichnung"
                        ' The other visible column is pinned, so auto-fit can only change BEZ. The
                        ' starting width of 1 lets BEZ take up the rest of the grid width.
                        ugcolumn.Width = 1
                        ' Re-enabling TabStop after the loop cleared it makes BEZ the only column
                        ' reached by Tab. With NextControlOnLastCell, Tab leaves the grid after
                        ' the last row's BEZ.
                        ugcolumn.TabStop = True
                        ugcolumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                        ugcolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

                        ugcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                    Case Else
                        ugcolumn.Hidden = True
                End Select
            Next

            ' Sets the display order to XLOE at 0, then BEZ at 1. These keyed lookups assume that
            ' both columns exist in the bound data.
            i = 0
            .Bands(0).Columns("XLOE").Header.VisiblePosition = i
            i += 1
            .Bands(0).Columns("BEZ").Header.VisiblePosition = i
            i += 1

        End With
    End Sub

    ''' <summary>
    ''' Toggles the soft-delete flag of a subgroup. The row stays in the grid and only its XLOE
    ''' value, button image and editability change.
    ''' </summary>
    Private Sub ugUntergruppen_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugUntergruppen.ClickCellButton
        With Me
            Try
                Select Case e.Cell.Column.Key.ToUpper
                    Case "XLOE"
                        ' Untergruppe kann nur gelöscht werden wenn nicht zugeordnet
                        If Not e.Cell.Row.IsAddRow AndAlso iBSStr(e.Cell.Row.Cells("XLOE").Value) = "" AndAlso iBSInt(e.Cell.Row.Cells("XANZAHL").Value) = 0 Then
                            If MessageBox.Show("Soll die Untergruppe wirklich gelöscht werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                                ' "X" is the marker that the ElseIf below tests for. The del_16
                                ' image shows the flagged state, and ActivateOnly on the whole row
                                ' stops BEZ from being edited while the row is flagged.
                                e.Cell.Row.Cells("XLOE").Value = "X"
                                e.Cell.Row.Cells("XLOE").ButtonAppearance.Image = My.Resources.del_16
                                e.Cell.Row.Activation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                                ' HilfADR_GRUPPEN and iBSEbene are both assigned before Ebene is
                                ' called, so Ebene runs with these two values already set.
                                HilfADR_GRUPPEN = "UNTERGRUPPE"
                                iBSEbene = 2
                                Ebene()
                            End If
                        ElseIf Not e.Cell.Row.IsAddRow AndAlso iBSStr(e.Cell.Row.Cells("XLOE").Value) = "X" Then
                            If MessageBox.Show("Soll die Untergruppe reaktiviert werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                                ' Writing DBNull clears the marker, so the next click falls back
                                ' into the deletion branch. The trash image and AllowEdit undo the
                                ' two visual changes made when flagging.
                                e.Cell.Row.Cells("XLOE").Value = System.DBNull.Value
                                e.Cell.Row.Cells("XLOE").ButtonAppearance.Image = My.Resources.trash_16
                                e.Cell.Row.Activation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                                HilfADR_GRUPPEN = "UNTERGRUPPE"
                                iBSEbene = 2
                                Ebene()
                            End If
                        End If
                End Select
            Catch ex As Exception
                ' The exception is passed to Fehlermeldung together with a stack trace of this
                ' handler and is not rethrown, so the grid event returns normally.
                Dim st As New StackTrace()
                Dim nErr As New Fehlermeldung(st, ex, False, "")
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Lays out the subgroups grid with the same settings as the groups grid. It also shows
    ''' XANZAHL, the count that the deletion check above tests against 0.
    ''' </summary>
    Private Sub ugUntergruppen_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugUntergruppen.InitializeLayout
        With e.Layout
            .TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            .UseFixedHeaders = True
            .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None
            .EmptyRowSettings.ShowEmptyRows = True
            .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
            .Override.AllowAddNew = AllowAddNew.FixedAddRowWithButtons
            .Override.AllowDelete = DefaultableBoolean.False
            .Override.AllowUpdate = DefaultableBoolean.True
            .Override.AllowColSizing = AllowColSizing.Synchronized
            .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
            .Override.SelectTypeCell = SelectType.Single
            .Override.SelectTypeCol = SelectType.None
            .Override.SelectTypeRow = SelectType.None
            .Override.HeaderClickAction = HeaderClickAction.SortSingle
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
            .Override.RowAlternateAppearance.BackColor = Color.Gainsboro
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver


            ' Rows start in ascending order of BEZ, and clicking a header can re-sort them.
            .Bands(0).SortedColumns.Add(.Bands(0).Columns("BEZ"), False)

            ' Alle Spalten gesperrt
            Dim i As Integer
            ' As in the groups grid, every column is locked first, only BEZ is reopened, and
            ' columns without a Case are hidden.
            For Each ugcolumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Bands(0).Columns
                ugcolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                ugcolumn.TabStop = False

                Select Case ugcolumn.Key.ToUpper
                    Case "XLOE"
                        ugcolumn.Header.Caption = "lö?"
                        ugcolumn.Width = 25
                        ugcolumn.MinWidth = ugcolumn.Width
                        ugcolumn.MaxWidth = ugcolumn.Width
                        ugcolumn.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                        ugcolumn.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                        ugcolumn.CellButtonAppearance.Image = My.Resources.trash_16
                        ugcolumn.CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center

                        ugcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ugcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center

                    Case "BEZ"
                        ugcolumn.Header.Caption = "Bezeichnung"
                        ' XLOE and XANZAHL both have MinWidth equal to MaxWidth, so auto-fit can
                        ' only resize BEZ, which starts at 1.
                        ugcolumn.Width = 1
                        ugcolumn.TabStop = True
                        ugcolumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                        ugcolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

                        ugcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                    ' XANZAHL keeps the ActivateOnly set by the loop, so the count can be selected
                    ' but not edited. Its width is pinned at 80.
                    Case "XANZAHL"
                        ugcolumn.Header.Caption = "# zugeordnet"
                        ugcolumn.Width = 80
                        ugcolumn.MinWidth = ugcolumn.Width
                        ugcolumn.MaxWidth = ugcolumn.Width

                        ugcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                    Case Else
                        ugcolumn.Hidden = True
                End Select
            Next

            ' Display order is XLOE, BEZ, XANZAHL at positions 0, 1 and 2. These lookups assume
            ' that all three columns exist in the bound data.
            i = 0
            .Bands(0).Columns("XLOE").Header.VisiblePosition = i
            i += 1
            .Bands(0).Columns("BEZ").Header.VisiblePosition = i
            i += 1
            .Bands(0).Columns("XANZAHL").Header.VisiblePosition = i
            i += 1
        End With
    End Sub

    ''' <summary>
    ''' One handler serves both editors. A change in either one sets iBSEbene to 2 before calling
    ''' Ebene, with no other work in between.
    ''' </summary>
    Private Sub uteADR_VL_Felder_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        uteADR_VL_GEIBS.ValueChanged,
        uteADR_VL_KAIBS.ValueChanged

        iBSEbene = 2
        Ebene()
    End Sub

    ''' <summary>
    ''' Removes a salutation for good. Unlike the subgroup grid, there is no flag and no undo.
    ''' </summary>
    Private Sub ugAnrede_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugAnrede.ClickCellButton
        With Me
            Try
                ' The add row and every column other than XLOE are ignored.
                If Not e.Cell.Row.IsAddRow AndAlso e.Cell.Column.Key.ToUpper = "XLOE" Then
                    ' Any pending edit in the active row is discarded first. The clicked row is
                    ' then activated, so it is the active row while the prompt is open.
                    Me.ugAnrede.ActiveRow.CancelUpdate()
                    e.Cell.Row.Activated = True
                    If MessageBox.Show("Soll die Anrede wirklich gelöscht werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        ' LoescheANREDE gets the row while it still holds its values, so it must
                        ' run before the row is deleted. Unlike the other delete handlers, this
                        ' one does not call Ebene.
                        LoescheANREDE(e.Cell.Row)
                        ' False means the grid shows no confirmation of its own, because the
                        ' MessageBox above already asked.
                        e.Cell.Row.Delete(False)

                    End If
                End If
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim nErr As New Fehlermeldung(st, ex, False, "")
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Lays out the salutation grid. It adds XLOE as a column of its own, while ANREDE and
    ''' BRIEFANREDE come from the bound data.
    ''' </summary>
    Private Sub ugAnrede_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnrede.InitializeLayout
        With Me
            ' i is not assigned before use. It starts at the default of 0, so the display
            ' positions set at the end are 0, 1 and 2.
            Dim i As Int32
            ' This unbound column holds no data and only carries the delete button.
            e.Layout.Bands(0).Columns.Add("XLOE")

            ' Wdhlg.
            e.Layout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell

            ' die Spaltenbreiten automatisch optimieren
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

            ' einen fixierten Tabellenkopf anzeigen
            e.Layout.UseFixedHeaders = True
            ' Unlike the two group grids, this grid uses ExtendLastColumn above and Free column
            ' sizing below. So only the last visible column, BRIEFANREDE, is stretched, and
            ' columns can be resized independently.
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.None

            ' Rows mit leeren Zellen auch anzeigen
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            ' Der Scrollbereich umfasst nur gefüllte Zellen
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill

            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.FixedAddRowWithButtons
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True

            'Breite ändern
            e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect

            'Zum Einfügen von neuen Zeilen
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True

            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.None

            ' A header click selects instead of sorting, so the ascending order by ANREDE set
            ' below is kept while the user works.
            e.Layout.Override.HeaderClickAction = HeaderClickAction.Select

            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
            e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver

            ' Vorsortierung
            e.Layout.Bands(0).SortedColumns.Add(e.Layout.Bands(0).Columns("ANREDE"), False)

            'Alle Spalten gesperrt
            For Each ugcolumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                ' As in the other layouts, every column starts locked, and only the Cases below
                ' unlock columns. Any column not named there is hidden.
                ugcolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                ugcolumn.TabStop = False

                Select Case ugcolumn.Key.ToUpper

                    Case "XLOE"
                        ' The header has no caption, so the tooltip is the only text that explains
                        ' the button column.
                        ugcolumn.Header.Caption = ""
                        ugcolumn.Width = 25
                        ugcolumn.TabStop = False

                        ugcolumn.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                        ugcolumn.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                        ugcolumn.CellButtonAppearance.Image = My.Resources.trash_16
                        ugcolumn.CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center

                        ugcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ugcolumn.Header.ToolTipText = "Anrede löschen"

                    Case "ANREDE"
                        ugcolumn.Header.Caption = "Anrede"
                        ugcolumn.Width = 80
                        ' MaxLength limits typing in the grid to 10 characters here and to 60 for
                        ' BRIEFANREDE.
                        ugcolumn.MaxLength = 10
                        ugcolumn.TabStop = True
                        ugcolumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                        ' ANREDE is editable at the column level. InitializeRow then locks it
                        ' again for every row except the add row.
                        ugcolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

                        ugcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left


                    Case "BRIEFANREDE"
                        ugcolumn.Header.Caption = "Briefanrede"
                        ' Because BRIEFANREDE is the last visible column, ExtendLastColumn widens
                        ' it from 1 to fill the remaining space.
                        ugcolumn.Width = 1
                        ugcolumn.MaxLength = 60
                        ugcolumn.TabStop = True
                        ugcolumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                        ugcolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

                        ugcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left


                    Case Else
                        ugcolumn.Hidden = True
                End Select
            Next

            ' Spaltenabfolge beim Start
            e.Layout.Bands(0).Columns("XLOE").Header.VisiblePosition = i
            i += 1
            e.Layout.Bands(0).Columns("ANREDE").Header.VisiblePosition = i
            i += 1
            e.Layout.Bands(0).Columns("BRIEFANREDE").Header.VisiblePosition = i
            i += 1

        End With
    End Sub

    ''' <summary>
    ''' Runs for each row as it is set up. It makes ANREDE editable only in the add row, so an
    ''' existing salutation text cannot be changed and only new ones are typed in.
    ''' </summary>
    Private Sub ugAnrede_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugAnrede.InitializeRow
        'ReadOnly bei Spalten, die bereits in der DB verwendet werden
        With Me
            Try
                ' On existing rows, the cell-level settings override the column's AllowEdit and
                ' TabStop for ANREDE only. BRIEFANREDE stays editable on every row.
                If e.Row.IsAddRow Then
                    e.Row.Cells("ANREDE").TabStop = DefaultableBoolean.True
                    e.Row.Cells("ANREDE").Activation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                Else
                    e.Row.Cells("ANREDE").TabStop = DefaultableBoolean.False
                    e.Row.Cells("ANREDE").Activation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                End If
            Catch ex As Exception
                Dim st As StackTrace = New StackTrace()
                Dim nErr As New Fehlermeldung(st, ex, False, "")
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Same confirmation sequence as the Anrede handler, but the row is deleted directly without a
    ''' separate delete routine. Afterwards iBSEbene is set to 2 before Ebene is called.
    ''' </summary>
    Private Sub ugLand_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugLand.ClickCellButton
        With Me
            Try
                If Not e.Cell.Row.IsAddRow AndAlso e.Cell.Column.Key.ToUpper = "XLOE" Then
                    ' Pending edits of the active row are discarded before the clicked row is
                    ' activated. The prompt and the delete therefore act on the row the user
                    ' clicked.
                    Me.ugLand.ActiveRow.CancelUpdate()
                    e.Cell.Row.Activated = True
                    If MessageBox.Show("Soll die Land wirklich gelöscht werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        ' Delete(False) suppresses the grid's own prompt. Ebene is only reached
                        ' after the delete returns without an exception, otherwise the Catch takes
                        ' over.
                        e.Cell.Row.Delete(False)
                        iBSEbene = 2
                        Ebene()
                    End If
                End If
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim nErr As New Fehlermeldung(st, ex, False, "")
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Follows the same steps as the Land handler for the language grid: ignore the add row and
    ''' other columns, cancel pending edits, activate the row, confirm, delete, then set iBSEbene to
    ''' 2 and call Ebene.
    ''' </summary>
    Private Sub ugSprache_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugSprache.ClickCellButton
        With Me
            Try
                If Not e.Cell.Row.IsAddRow AndAlso e.Cell.Column.Key.ToUpper = "XLOE" Then
                    Me.ugSprache.ActiveRow.CancelUpdate()
                    e.Cell.Row.Activated = True
                    If MessageBox.Show("Soll die Sprache wirklich gelöscht werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        ' The row is removed without a second prompt. Ebene is called only after a
                        ' successful delete.
                        e.Cell.Row.Delete(False)
                        iBSEbene = 2
                        Ebene()
                    End If
                End If
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim nErr As New Fehlermeldung(st, ex, False, "")
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Follows the same steps as the Land handler for the branch grid. Declining the prompt leaves
    ''' the row in place, but its pending edits have already been cancelled.
    ''' </summary>
    Private Sub ugBranche_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugBranche.ClickCellButton
        With Me
            Try
                If Not e.Cell.Row.IsAddRow AndAlso e.Cell.Column.Key.ToUpper = "XLOE" Then
                    Me.ugBranche.ActiveRow.CancelUpdate()
                    e.Cell.Row.Activated = True
                    If MessageBox.Show("Soll die Branche wirklich gelöscht werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        e.Cell.Row.Delete(False)
                        iBSEbene = 2
                        Ebene()
                    End If
                End If
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim nErr As New Fehlermeldung(st, ex, False, "")
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Follows the same steps as the Land handler for the activity grid. Both the delete and the
    ''' later Ebene call are skipped when the user answers No.
    ''' </summary>
    Private Sub ugTAETIG_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugTAETIG.ClickCellButton
        With Me
            Try
                If Not e.Cell.Row.IsAddRow AndAlso e.Cell.Column.Key.ToUpper = "XLOE" Then
                    Me.ugTAETIG.ActiveRow.CancelUpdate()
                    e.Cell.Row.Activated = True
                    If MessageBox.Show("Soll die Tätigkeit wirklich gelöscht werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        e.Cell.Row.Delete(False)
                        iBSEbene = 2
                        Ebene()
                    End If
                End If
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim nErr As New Fehlermeldung(st, ex, False, "")
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Follows the same steps as the Land handler for ugXI, with a generic row prompt.
    ''' </summary>
    Private Sub ugXI_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugXI.ClickCellButton
        With Me
            Try
                If Not e.Cell.Row.IsAddRow AndAlso e.Cell.Column.Key.ToUpper = "XLOE" Then
                    Me.ugXI.ActiveRow.CancelUpdate()
                    e.Cell.Row.Activated = True
                    If MessageBox.Show("Soll die Zeile wirklich gelöscht werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        ' As in the other grids, the row is deleted without the grid's own prompt,
                        ' and iBSEbene is set to 2 before Ebene runs.
                        e.Cell.Row.Delete(False)
                        iBSEbene = 2
                        Ebene()
                    End If
                End If
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim nErr As New Fehlermeldung(st, ex, False, "")
            End Try
        End With
    End Sub

#End Region

#End Region


End Class
