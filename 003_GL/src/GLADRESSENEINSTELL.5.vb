' Event handlers for an address-settings form whose tabs each edit one list in a grid (address
' status, groups and subgroups, countries, languages, salutations, industries, activity areas,
' other settings, templates and an interface list). Cell edits set the form's edit level iBSEbene
' to 2 and call Ebene(). The save button picks the active tab's SpeichernX/AnzeigenX pair and
' reloads that grid only when the save reports success. HilfADR_GRUPPEN is shared state that
' records whether the group grid or the subgroup grid was edited last, so the save goes to the
' right table. The XLOE column is a delete-marker button on saved rows but a plain edit cell on
' the new-row line.
Imports System
Imports Microsoft.VisualBasic
Imports System.IO.Compression

Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinScrollBar
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports GL.GLReferenzen
Imports GL.GLAblauf
Imports telleRioWindowsControls2
Imports Newtonsoft.Json

Partial Public Class GLADRESSENEINSTELL
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variable"

#End Region

#Region "Events"
    ''' <summary>
    ''' Saves only the list on the active tab, then reloads that list from its Anzeigen method so
    ''' the grid shows what was stored.
    ''' </summary>
    Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click
        ' Starts as True so that a tab key matching no case, or a group tab with no
        ' HilfADR_GRUPPEN choice, still counts as a successful save and resets the level.
        Dim bIsValid As Boolean = True

        ' The key is upper-cased before matching, so a tab key of "land" or "Land" both reach the
        ' "LAND" case.
        Select Case utcPGM.ActiveTab.Key.ToUpper
            Case "ADR_STATUS"
                '/// Adressstatus
                bIsValid = SpeichernADR_STATUS()
                If bIsValid Then
                    AnzeigenADR_STATUS()
                End If
            Case "ADR_GRUPPEN"
                '/// Adressgruppen
                Select Case HilfADR_GRUPPEN
                    Case "GRUPPE"
                        bIsValid = SpeichernADR_GRUPPEN_GRUPPE()
                        If bIsValid Then
                            AnzeigenADR_GRUPPEN_GRUPPE()
                        End If
                    Case "UNTERGRUPPE"
                        bIsValid = SpeichernADR_GRUPPEN_UNTERGRUPPE()
                        If bIsValid Then
                            AnzeigenADR_GRUPPEN_UNTERGRUPPE()
                        End If
                End Select
            Case "LAND"
                '/// Lande
                bIsValid = SpeichernLAND()
                If bIsValid Then
                    AnzeigenLAND()
                End If
            Case "SPRACHE"
                '/// Sprache
                bIsValid = SpeichernSPRACHE()
                If bIsValid Then
                    AnzeigenSPRACHE()
                End If
            Case "ANREDE"
                '/// Anrede
                bIsValid = SpeichernANREDE()
                If bIsValid Then
                    AnzeigenANREDE()
                End If
            Case "BRANCHE"
                '/// Branchen
                bIsValid = SpeichernBRANCHE()
                If bIsValid Then
                    AnzeigenBRANCHE()
                End If
            Case "TAETIG"
                '/// Tätigkeitsbereiche
                bIsValid = SpeichernTAETIG()
                If bIsValid Then
                    AnzeigenTAETIG()
                End If
            Case "SONST"
                '/// Sonstige
                bIsValid = SpeichernSONST()
                If bIsValid Then
                    AnzeigenSONST()
                End If
            Case "ADR_VL"
                '/// Vorlagen
                bIsValid = SpeichernADR_VL()
                If bIsValid Then
                    AnzeigenADR_VL()
                End If
            Case "XI"
                '/// Schnittstelle
                bIsValid = SpeichernXI()
                If bIsValid Then
                    AnzeigenXI()
                End If
        End Select

        ' Edits raise telleRioEbene to 2, and a valid save returns it to 1. Ebene() is called after
        ' every change of the level.
        If bIsValid Then
            ' A failed save leaves iBSEbene at 2, so the form stays in edit mode and the user can
            ' correct the data and save again.
            iBSEbene = 1
            Ebene()
        End If
    End Sub
    ''' <summary>
    ''' Reloads the subgroup grid each time a different group row becomes active, so ugUntergruppen
    ''' always shows what the last AnzeigenADR_GRUPPEN_UNTERGRUPPE call loaded. The group delete
    ''' button relies on this grid's row count.
    ''' </summary>
    Private Sub ugGruppen_AfterRowActivate(sender As Object, e As EventArgs) Handles ugGruppen.AfterRowActivate
        Try

            AnzeigenADR_GRUPPEN_UNTERGRUPPE()


        Catch ex As Exception
            ' Any exception is passed to Fehlermeldung with the current stack trace and is not
            ' allowed to leave the grid event.
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    Private Sub ugGruppen_CellChange(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugGruppen.CellChange
        ' Records that the group table needs saving. ugGruppen.CellChange is also handled by
        ' ugFelder_CellChange, so both handlers run for one edit.
        HilfADR_GRUPPEN = "GRUPPE"

        iBSEbene = 2
        Ebene()
    End Sub
    Private Sub ugUntergruppen_CellChange(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugUntergruppen.CellChange
        ' Records that the subgroup table, not the group table, needs saving on the next click of
        ' the save button.
        HilfADR_GRUPPEN = "UNTERGRUPPE"

        iBSEbene = 2
        Ebene()
    End Sub


    ''' <summary>
    ''' While the new-row line is active, its XLOE cell is shown as a plain edit cell and not as the
    ''' delete button, because a row that is not yet saved has nothing to mark as deleted.
    ''' </summary>
    Private Sub ugAnrede_AfterRowActivate(sender As Object, e As EventArgs) Handles ugAnrede.AfterRowActivate
        Try
            '/// Wenn die neue Zeile aktiv ist dann XLOE auf NICHT Editirbar setzen
            If ugAnrede.ActiveRow.IsAddRow Then
                ugAnrede.ActiveRow.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
            End If
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Sets the same Edit style on the template add row before a row is inserted, so the XLOE
    ''' button does not appear on the row being created.
    ''' </summary>
    Private Sub ugAnrede_BeforeRowInsert(sender As Object, e As BeforeRowInsertEventArgs) Handles ugAnrede.BeforeRowInsert
        Try
            '/// Beim Einfügen einer Neuen Zeile das XLOE Feld nicht editierbar machen 
            ugAnrede.DisplayLayout.Rows.TemplateAddRow.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Runs just before a row is committed. A row that was the add row gets the Button style back,
    ''' so once stored it behaves like every other saved row.
    ''' </summary>
    Private Sub ugAnrede_BeforeRowUpdate(sender As Object, e As CancelableRowEventArgs) Handles ugAnrede.BeforeRowUpdate
        Try
            '/// Nach dem Update 
            If e.Row.IsAddRow Then
                e.Row.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
            End If
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' Same add-row handling as ugAnrede, applied to the country grid.
    ''' </summary>
    Private Sub ugLand_AfterRowActivate(sender As Object, e As EventArgs) Handles ugLand.AfterRowActivate
        Try
            '/// Wenn die neue Zeile aktiv ist dann XLOE auf NICHT Editirbar setzen
            If ugLand.ActiveRow.IsAddRow Then
                ugLand.ActiveRow.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
            End If
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the XLOE cell of the country grid's template add row as a plain edit cell until the
    ''' row is committed.
    ''' </summary>
    Private Sub ugLand_BeforeRowInsert(sender As Object, e As BeforeRowInsertEventArgs) Handles ugLand.BeforeRowInsert
        Try
            '/// Beim Einfügen einer Neuen Zeile das XLOE Feld nicht editierbar machen 
            ugLand.DisplayLayout.Rows.TemplateAddRow.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Restores the XLOE button on a newly added country row at the moment it is committed.
    ''' </summary>
    Private Sub ugLand_BeforeRowUpdate(sender As Object, e As CancelableRowEventArgs) Handles ugLand.BeforeRowUpdate
        Try
            '/// Nach dem Update 
            If e.Row.IsAddRow Then
                e.Row.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
            End If
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' Same add-row handling as ugAnrede, applied to the language grid.
    ''' </summary>
    Private Sub ugSprache_AfterRowActivate(sender As Object, e As EventArgs) Handles ugSprache.AfterRowActivate
        Try
            '/// Wenn die neue Zeile aktiv ist dann XLOE auf NICHT Editirbar setzen
            If ugSprache.ActiveRow.IsAddRow Then
                ugSprache.ActiveRow.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
            End If
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the language grid's template add row free of the XLOE button.
    ''' </summary>
    Private Sub ugSprache_BeforeRowInsert(sender As Object, e As BeforeRowInsertEventArgs) Handles ugSprache.BeforeRowInsert
        Try
            '/// Beim Einfügen einer Neuen Zeile das XLOE Feld nicht editierbar machen 
            ugSprache.DisplayLayout.Rows.TemplateAddRow.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Gives a newly committed language row its XLOE button back.
    ''' </summary>
    Private Sub ugSprache_BeforeRowUpdate(sender As Object, e As CancelableRowEventArgs) Handles ugSprache.BeforeRowUpdate
        Try
            '/// Nach dem Update 
            If e.Row.IsAddRow Then
                e.Row.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
            End If
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' Same add-row handling as ugAnrede, applied to the industry grid.
    ''' </summary>
    Private Sub ugBranche_AfterRowActivate(sender As Object, e As EventArgs) Handles ugBranche.AfterRowActivate
        Try
            '/// Wenn die neue Zeile aktiv ist dann XLOE auf NICHT Editirbar setzen
            If ugBranche.ActiveRow.IsAddRow Then
                ugBranche.ActiveRow.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
            End If
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the industry grid's template add row free of the XLOE button.
    ''' </summary>
    Private Sub ugBranche_BeforeRowInsert(sender As Object, e As BeforeRowInsertEventArgs) Handles ugBranche.BeforeRowInsert
        Try
            '/// Beim Einfügen einer Neuen Zeile das XLOE Feld nicht editierbar machen 
            ugBranche.DisplayLayout.Rows.TemplateAddRow.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Gives a newly committed industry row its XLOE button back.
    ''' </summary>
    Private Sub ugBranche_BeforeRowUpdate(sender As Object, e As CancelableRowEventArgs) Handles ugBranche.BeforeRowUpdate
        Try
            '/// Nach dem Update 
            If e.Row.IsAddRow Then
                e.Row.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
            End If
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' Same add-row handling as ugAnrede, applied to the activity-area grid.
    ''' </summary>
    Private Sub ugTAETIG_AfterRowActivate(sender As Object, e As EventArgs) Handles ugTAETIG.AfterRowActivate
        Try
            '/// Wenn die neue Zeile aktiv ist dann XLOE auf NICHT Editirbar setzen
            If ugTAETIG.ActiveRow.IsAddRow Then
                ugTAETIG.ActiveRow.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
            End If
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the activity-area grid's template add row free of the XLOE button.
    ''' </summary>
    Private Sub ugTAETIG_BeforeRowInsert(sender As Object, e As BeforeRowInsertEventArgs) Handles ugTAETIG.BeforeRowInsert
        Try
            '/// Beim Einfügen einer Neuen Zeile das XLOE Feld nicht editierbar machen 
            ugTAETIG.DisplayLayout.Rows.TemplateAddRow.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Gives a newly committed activity-area row its XLOE button back.
    ''' </summary>
    Private Sub ugTAETIG_BeforeRowUpdate(sender As Object, e As CancelableRowEventArgs) Handles ugTAETIG.BeforeRowUpdate
        Try
            '/// Nach dem Update 
            If e.Row.IsAddRow Then
                e.Row.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
            End If
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' Same add-row handling as ugAnrede, applied to the interface grid.
    ''' </summary>
    Private Sub ugXI_AfterRowActivate(sender As Object, e As EventArgs) Handles ugXI.AfterRowActivate
        Try
            '/// Wenn die neue Zeile aktiv ist dann XLOE auf NICHT Editirbar setzen
            If ugXI.ActiveRow.IsAddRow Then
                ugXI.ActiveRow.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
            End If
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the interface grid's template add row free of the XLOE button.
    ''' </summary>
    Private Sub ugXI_BeforeRowInsert(sender As Object, e As BeforeRowInsertEventArgs) Handles ugXI.BeforeRowInsert
        Try
            '/// Beim Einfügen einer Neuen Zeile das XLOE Feld nicht editierbar machen 
            ugXI.DisplayLayout.Rows.TemplateAddRow.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Gives a newly committed interface row its XLOE button back.
    ''' </summary>
    Private Sub ugXI_BeforeRowUpdate(sender As Object, e As CancelableRowEventArgs) Handles ugXI.BeforeRowUpdate
        Try
            '/// Nach dem Update 
            If e.Row.IsAddRow Then
                e.Row.Cells("XLOE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
            End If
        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' One shared handler puts the form into edit mode for an edit in any of these grids, including
    ''' both address-status grids. It does not touch HilfADR_GRUPPEN, because these tabs save one
    ''' list each.
    ''' </summary>
    Private Sub ugFelder_CellChange(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugAnrede.CellChange, ugBranche.CellChange, ugLand.CellChange, ugSprache.CellChange, ugTAETIG.CellChange, ugXI.CellChange, ugASInaktiv.CellChange, ugASAktiv.CellChange, ugGruppen.CellChange
        iBSEbene = 2
        Ebene()
    End Sub


    ''' <summary>
    ''' A change of the duplicate option also counts as an unsaved edit, so the save button must be
    ''' used to keep it.
    ''' </summary>
    Private Sub uosSO_MC_DUPLIKAT_ValueChanged(sender As Object, e As EventArgs) Handles uosSO_MC_DUPLIKAT.ValueChanged
        iBSEbene = 2
        Ebene()
    End Sub
#End Region

#Region "Private Sub's"
    ''' <summary>
    ''' Shared layout for the two address-status grids (inactive and active). New rows and deletions
    ''' are turned off, so only the text of existing statuses can be changed.
    ''' </summary>
    Private Sub ugASFelder_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugASInaktiv.InitializeLayout, ugASAktiv.InitializeLayout
        Dim intPos As Integer

        With e.Layout
            .TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            .UseFixedHeaders = True
            .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
            .EmptyRowSettings.ShowEmptyRows = True
            .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            ' With AllowAddNew and AllowDelete turned off, the status list can only be changed
            ' through the editable T_STATUS column below.
            .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            .Override.AllowDelete = DefaultableBoolean.False
            .Override.AllowUpdate = DefaultableBoolean.True
            .Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
            .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
            .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
            .Override.RowAlternateAppearance.BackColor = System.Drawing.Color.Gainsboro
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver

            '/// Sortierung 
            .Bands(0).SortedColumns.Add(.Bands(0).Columns("STATUS"), False)

            Dim ugColEnum As Infragistics.Win.UltraWinGrid.ColumnEnumerator = .Bands(0).Columns.GetEnumerator()

            Do While ugColEnum.MoveNext()
                Dim ugCol As Infragistics.Win.UltraWinGrid.UltraGridColumn = ugColEnum.Current()
                ' Every column is first made read-only and skipped by Tab. The Select below then
                ' opens up only T_STATUS and hides any column it does not name.
                ugCol.CellActivation = Activation.NoEdit
                ugCol.TabStop = False

                Select Case ugCol.Key.ToUpper
                    Case "STATUS"
                        ugCol.Header.Caption = "Status"
                        ugCol.Width = 60
                        ugCol.CellAppearance.TextHAlign = HAlign.Left
                        ugCol.Header.Appearance.TextHAlign = HAlign.Left
                    Case "T_STATUS"
                        ugCol.Header.Caption = "Bezeichnung"
                        ' A width of 1 is enough because T_STATUS is the last visible column and
                        ' ExtendLastColumn stretches it. For example, in a 400-pixel grid it fills
                        ' what is left after the 60-pixel STATUS column and the row selectors.
                        ugCol.Width = 1
                        ' T_STATUS is the only tab stop. Together with NextControlOnLastCell, Tab
                        ' moves down its cells and then leaves the grid.
                        ugCol.TabStop = True
                        ugCol.CellClickAction = CellClickAction.EditAndSelectText
                        ugCol.CellActivation = Activation.AllowEdit
                        ugCol.CellAppearance.TextHAlign = HAlign.Left
                        ugCol.Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        ' Hiding every other column means columns added later to the source stay
                        ' invisible unless they get a case here.
                        ugCol.Hidden = True
                End Select
            Loop

            '/// Positionierung
            intPos = 0

            ' Fixes the order to STATUS first and T_STATUS second, whatever order the data source
            ' uses.
            .Bands(0).Columns("STATUS").Header.VisiblePosition = intPos
            intPos += 1

            .Bands(0).Columns("T_STATUS").Header.VisiblePosition = intPos
            intPos += 1

        End With
    End Sub
#End Region

#Region "Private Sub's - Gruppen"
    ''' <summary>
    ''' Handles the XLOE button of the group grid. It switches a saved group between active and
    ''' marked for deletion. The mark is only written to the data when the groups are saved with the
    ''' save button.
    ''' </summary>
    Private Sub ugGruppen_ClickCellButton(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugGruppen.ClickCellButton
        Try
            Select Case e.Cell.Column.Key.ToUpper
                Case "XLOE"
                    '//Button XLÖSCHEN EINE Gruppe
                    If Not e.Cell.Row.IsAddRow AndAlso ugUntergruppen.Rows.Count > 0 Then
                        MessageBox.Show("Bitte zuerst alle zugehörigen Untergruppen löschen!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ElseIf Not e.Cell.Row.IsAddRow AndAlso iBSStr(e.Cell.Row.Cells("XLOE").Value) = "" AndAlso ugUntergruppen.Rows.Count = 0 Then
                        ' Button2 (No) is the default, so pressing Enter on the dialog cancels the
                        ' deletion.
                        If MessageBox.Show("Soll die Gruppe wirklich gelöscht werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            '/// Zeile aus der Maske verschwinden lassen
                            e.Cell.Row.Cells("XLOE").Value = "X"
                            ' The del_16 image shows the row as marked, and the trash_16 image
                            ' shows a normal row. The two images and the XLOE value are changed
                            ' together.
                            e.Cell.Row.Cells("XLOE").ButtonAppearance.Image = My.Resources.del_16

                            ' Locks the marked row so its group data cannot be edited while it is
                            ' waiting to be deleted.
                            e.Cell.Row.Activation = Activation.NoEdit

                            ' Points the next save at the group table and raises the level,
                            ' because the mark is only kept when the user saves.
                            HilfADR_GRUPPEN = "GRUPPE"
                            iBSEbene = 2
                            Ebene()

                        End If
                    ElseIf Not e.Cell.Row.IsAddRow AndAlso iBSStr(e.Cell.Row.Cells("XLOE").Value) = "X" Then
                        '//Button ZUrücknehmen EINE Gruppe
                        If MessageBox.Show("Soll die Gruppe reaktiviert werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            ' Clearing the mark writes DBNull back to XLOE, so the row again
                            ' passes the empty check of the delete branch. This branch itself does
                            ' not change HilfADR_GRUPPEN or iBSEbene.
                            e.Cell.Row.Cells("XLOE").Value = DBNull.Value
                            e.Cell.Row.Cells("XLOE").ButtonAppearance.Image = My.Resources.trash_16

                            ' Unlocks the row so that the reactivated group can be edited again.
                            e.Cell.Row.Activation = Activation.AllowEdit
                        End If
                    End If

            End Select

        Catch ex As Exception
            Dim eFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
#End Region

End Class
