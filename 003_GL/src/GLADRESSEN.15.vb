' Fills in bank details while the user edits the bank-connection grid ugBANKVERB, and lays that
' grid out. When the BLZ, BIC or IBAN cell is left, BeforeExitEditMode looks the bank up (a
' GLBLZSuchen dialog for BLZ, the sevSoft.DTA library for BIC and IBAN) and writes its name, BIC
' or running number into the row. CellChange clears BLZ_LFDNR whenever BLZ is typed into, which is
' what makes the next BLZ exit search again. The row-insert and row-update handlers swap the trash
' cell between plain edit and button, and ClickCellButton acts on that button and on the
' IBAN-calculation button. Every handler except InitializeLayout returns early or locks the grid
' when NurAnzeigen is True.
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing
Imports System.Data

Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs before a cell leaves edit mode, and e.Cancel is never set, so the edit always ends.
    ''' Lookups only fill empty target cells and never overwrite what the user already entered.
    ''' </summary>
    Private Sub ugBANKVERB_BeforeExitEditMode(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles ugBANKVERB.BeforeExitEditMode
        ' Declared outside the Try so the Finally block can close and dispose the dialog on every
        ' path, including an exception. A form shown with ShowDialog is not disposed
        ' automatically.
        Dim frmSuchen As GLBLZSuchen = Nothing
        Dim BLZItem As sevSoft.DTA.BlzItem = Nothing 'sevSoft.DTA.dll
        Try
            ' A cancelled edit (for example Escape) keeps the old value, so there is nothing to
            ' look up.
            If e.CancellingEditOperation = True Then Exit Sub
            If ActiveControl.Name.ToUpper = "BTNENDE" Then Exit Sub 'sonst beim Buttonclick nach dem Ende des Edit-Modus im Grid
            If NurAnzeigen = True Then Exit Sub
            ' Column keys are compared in upper case so that the case of the key does not matter.
            If ugBANKVERB.ActiveCell.Column.Key.ToUpper = "BLZ" Then
                'Suche
                If Not ugBANKVERB.ActiveCell.Text.ToString.Trim = "" AndAlso ugBANKVERB.ActiveRow.Cells("BLZ_LFDNR").Value.ToString.TrimEnd = "" Then

                    frmSuchen = New GLBLZSuchen
                    frmSuchen.EinSuchArt = "SUCHEN"
                    frmSuchen.EinBLZ = ugBANKVERB.ActiveCell.Text.ToString.Trim

                    ' If the dialog is cancelled or returns no row, the typed BLZ stays as it is
                    ' and BLZ_LFDNR stays empty.
                    If frmSuchen.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        If Not frmSuchen.RueckdrGLBANKDB Is Nothing Then
                            Dim SuchenRow As DataRow
                            SuchenRow = frmSuchen.RueckdrGLBANKDB
                            ' The cell is overwritten with the BLZ of the chosen row, which may
                            ' differ from the search text typed by the user.
                            ugBANKVERB.ActiveCell.Value = SuchenRow("BLZ").ToString.TrimEnd
                            ugBANKVERB.ActiveRow.Cells("BLZ_LFDNR").Value = SuchenRow("LFDNR").ToString.TrimEnd
                            ' The bank name is the short name and the place joined by one space,
                            ' each trimmed at the end. For example "Stadtbank  " and "Köln" become
                            ' "Stadtbank Köln".
                            ugBANKVERB.ActiveRow.Cells("T_BLZ").Value = SuchenRow("VKBEZ").ToString.TrimEnd & " " & SuchenRow("ORT").ToString.TrimEnd
                        End If
                    End If
                End If
            ElseIf ugBANKVERB.ActiveCell.Column.Key.ToUpper = "BIC" Then
                ' Only a non-blank BIC on a row whose BEZ is still empty is looked up, so a
                ' description the user has entered is kept.
                If Not iBSStr(ugBANKVERB.ActiveCell.Text).Trim = "" AndAlso iBSStr(ugBANKVERB.ActiveRow.Cells("BEZ").Value).Trim = "" Then
                    BLZItem = New sevSoft.DTA.BlzItem(iBSStr(ugBANKVERB.ActiveCell.Text.ToString))
                    If BLZItem.IsValid Then
                        ' Mid(…, 1, 50) keeps at most the first 50 characters, matching the
                        ' MaxLength of 50 set on BEZ in InitializeLayout.
                        ugBANKVERB.ActiveRow.Cells("BEZ").Value = Mid(BLZItem.Institut, 1, 50)
                        ' The row now holds a change, so the level is raised to 2 and Ebene() is
                        ' called, as in the other places that alter the row.
                        iBSEbene = 2
                        Ebene()
                    Else
                        ' The library's ErrCode is shown in brackets after the message.
                        MessageBox.Show("BIC nicht gefunden (" & BLZItem.ErrCode.ToString & ")", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            ElseIf ugBANKVERB.ActiveCell.Column.Key.ToUpper = "IBAN" Then
                If Not iBSStr(ugBANKVERB.ActiveCell.Text).Trim = "" AndAlso iBSStr(ugBANKVERB.ActiveRow.Cells("BEZ").Value).Trim = "" Then
                    ' The IBAN is read from Text because it is the cell being edited and its Value
                    ' is not committed yet. BIC is read from Value because it is a different,
                    ' already committed cell. Both are trimmed and upper-cased before checking.
                    Dim stIBAN As String = iBSStr(ugBANKVERB.ActiveRow.Cells("IBAN").Text).Trim.ToUpper
                    Dim stBIC As String = iBSStr(ugBANKVERB.ActiveRow.Cells("BIC").Value).Trim.ToUpper
                    ' Only German IBANs are checked, which are 22 characters long, e.g. "DE" plus
                    ' 2 check digits plus 18 digits. Any other IBAN leaves the row unchanged
                    ' without a message.
                    If stIBAN.StartsWith("DE") AndAlso stIBAN.Length = 22 Then
                        Dim sev As New sevSoft.DTA
                        ' The IBAN is validated together with the BIC currently in the row, which
                        ' may be empty.
                        Dim bIsValid As Boolean = sev.IBANIsValid(stIBAN, stBIC)
                        If bIsValid = False Then
                            ' When validation fails and the library supplies no expected BIC, the
                            ' handler leaves without touching the row. Otherwise that expected BIC
                            ' replaces the one from the row.
                            If sev.ExpectedBIC = "" Then Exit Sub
                            stBIC = sev.ExpectedBIC
                        End If
                        ' The bank name is taken from the BIC that survived the check above: the
                        ' entered one if validation succeeded, or the expected one.
                        BLZItem = New sevSoft.DTA.BlzItem(stBIC)
                        ugBANKVERB.ActiveRow.Cells("BEZ").Value = Mid(BLZItem.Institut, 1, 50)
                        ' The BIC cell is filled only if it was empty, so a BIC typed by the user
                        ' is never replaced.
                        If iBSStr(ugBANKVERB.ActiveRow.Cells("BIC").Value).Trim = "" AndAlso iBSStr(stBIC) <> "" Then
                            ugBANKVERB.ActiveRow.Cells("BIC").Value = stBIC
                        End If
                        iBSEbene = 2
                        Ebene()
                    End If

                End If
            End If
        Catch ex As Exception
            ' Every exception is handed to Fehlermeldung with the current stack trace and is not
            ' rethrown. The edit-mode exit therefore still completes.
            Dim fm = New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not frmSuchen Is Nothing Then
                frmSuchen.Close()
                frmSuchen.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' While a new row is being added in the template add-row, its XLOE cell is a plain edit cell
    ''' rather than the trash button. A row that is not yet saved offers nothing to delete.
    ''' </summary>
    Private Sub ugBANKVERB_BeforeRowInsert(sender As Object, e As BeforeRowInsertEventArgs) Handles ugBANKVERB.BeforeRowInsert
        Try
            ugBANKVERB.DisplayLayout.Rows.TemplateAddRow.Cells("XLOE").Style = ColumnStyle.Edit
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Once the add-row is committed it becomes a real row, so its XLOE cell gets the trash button
    ''' back. Rows that already existed keep the column-level Button style.
    ''' </summary>
    Private Sub ugBANKVERB_BeforeRowUpdate(sender As Object, e As CancelableRowEventArgs) Handles ugBANKVERB.BeforeRowUpdate
        Try
            If e.Row.IsAddRow Then
                e.Row.Cells("XLOE").Style = ColumnStyle.Button
            End If
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Any edit in the grid marks the form as changed, but only when events are not suppressed via
    ''' KeineEvents, dtGLADRES has rows, and NurAnzeigen is False.
    ''' </summary>
    Private Sub ugBANKVERB_CellChange(sender As Object, e As CellEventArgs) Handles ugBANKVERB.CellChange
        Try
            If KeineEvents = True OrElse dtGLADRES.Rows.Count = 0 Then Exit Sub
            If NurAnzeigen = True Then Exit Sub
            'Ebene setzen
            If iBSEbene < 2 Then
                'Ebene auf 2 vorsetzen
                If CLng(uneIDENT.Value) > 0 Then
                    iBSEbene = 2
                    Ebene()
                End If
            End If
            If ugBANKVERB.ActiveCell.Column.Key.ToUpper = "BLZ" Then
                ' Editing BLZ discards the previously resolved running number. This re-arms the
                ' search in BeforeExitEditMode so the row cannot keep the number of another bank.
                ugBANKVERB.ActiveRow.Cells("BLZ_LFDNR").Value = ""
            End If
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Handles both cell buttons of the grid: the trash button in XLOE and the calculate button in
    ''' X2BICIBAN.
    ''' </summary>
    Private Sub ugBANKVERB_ClickCellButton(sender As Object, e As CellEventArgs) Handles ugBANKVERB.ClickCellButton
        Dim BLZItem As sevSoft.DTA.BlzItem = Nothing 'sevSoft.DTA.dll
        Dim stKonto As String
        Try
            If NurAnzeigen = True Then Exit Sub
            ' Deletion is refused on the add-row. BeforeRowInsert also shows XLOE there as an edit
            ' cell rather than a button.
            If e.Cell.Row.IsAddRow = False AndAlso e.Cell.Column.Key.ToUpper = "XLOE" AndAlso NurAnzeigen = False Then
                ' Pending edits of the active row are discarded first, then the clicked row is
                ' activated before the confirmation prompt.
                ugBANKVERB.ActiveRow.CancelUpdate()
                e.Cell.Row.Activated = True
                If MessageBox.Show("Soll die Bankverbindung wirklich gelöscht werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    'Abgleich GLBANKVERB
                    LoescheGLBANKVERB(e.Cell.Row)
                    ' LoescheGLBANKVERB is called with the row before it is removed from the grid.
                    ' The argument False suppresses the grid's own delete prompt, since the user
                    ' has already confirmed above.
                    e.Cell.Row.Delete(False)
                End If
            ElseIf e.Cell.Column.Key.ToUpper = "X2BICIBAN" Then
                'IBAN berechnen
                If iBSLng(e.Cell.Row.Cells("BLZ").Value) < 10000000 Then
                    MessageBox.Show("Bankleitzahl zu kurz (8 Stellen)", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                BLZItem = New sevSoft.DTA.BlzItem(iBSStr(e.Cell.Row.Cells("BLZ").Value))
                If BLZItem.IsValid Then
                    ' Only the BIC from the bank table is taken here. BEZ and T_BLZ are left as
                    ' they are.
                    e.Cell.Row.Cells("BIC").Value = BLZItem.BIC 'nur BIC aus BankenTabelle
                    iBSEbene = 2
                    Ebene()
                    stKonto = ""
                    ' Keeps only the digits 0–9 of the account number, reading it one character at
                    ' a time with the 1-based Mid. For example "12-345 67" becomes "1234567",
                    ' which is then passed to CalcIBAN.
                    For index = 1 To iBSStr(e.Cell.Row.Cells("KONTO").Value).Length
                        If Mid(iBSStr(e.Cell.Row.Cells("KONTO").Value), index, 1) >= "0" AndAlso Mid(iBSStr(e.Cell.Row.Cells("KONTO").Value), index, 1) <= "9" Then
                            stKonto = stKonto & Mid(iBSStr(e.Cell.Row.Cells("KONTO").Value), index, 1)
                        End If
                    Next
                    ' On success the IBAN cell is overwritten even if it already held a value. On
                    ' failure the library's ErrCode is shown and the IBAN is left unchanged.
                    If BLZItem.CalcIBAN(stKonto) Then
                        e.Cell.Row.Cells("IBAN").Value = BLZItem.IBAN
                    Else
                        MessageBox.Show("Konto-Nr. kann nicht in IBAN umgewandelt werden (" & BLZItem.ErrCode.ToString & ")", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    MessageBox.Show("BLZ nicht gefunden (" & BLZItem.ErrCode.ToString & ")", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the layout once when data is bound. The three added columns (XLOE, XT1_LEVEL1,
    ''' X2BICIBAN) are unbound and exist only in the grid.
    ''' </summary>
    Private Sub ugBANKVERB_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugBANKVERB.InitializeLayout
        Dim intColPos As Integer

        e.Layout.Bands(0).Columns.Add("XLOE")
        e.Layout.Bands(0).Columns.Add("XT1_LEVEL1")
        'Level2
        e.Layout.Bands(0).Columns.Add("X2BICIBAN")

        ' Tab leaves the grid after the last cell instead of wrapping to the next row.
        e.Layout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn

        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem

        ' With NurAnzeigen set, neither adding nor editing is allowed. Otherwise new rows come
        ' from a template row at the bottom. Deleting through the grid is always off, so rows are
        ' removed only via the XLOE button.
        If NurAnzeigen = True Then
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        Else
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.TemplateOnBottom
            e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
        End If
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False

        e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None

        e.Layout.Override.HeaderClickAction = HeaderClickAction.Select
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        ' Rows are shown in ascending order of LFDNR.
        e.Layout.Bands(0).SortedColumns.Add(e.Layout.Bands(0).Columns("LFDNR"), descending:=False)

        ' Each record is drawn on three lines (levels 0 to 2) inside two hidden-header groups. T1
        ' is the narrow left block holding the number, the trash button, a 1-pixel filler and the
        ' calculate button. T2 holds the data fields.
        e.Layout.Bands(0).LevelCount = 3
        e.Layout.Bands(0).GroupHeadersVisible = False
        e.Layout.Bands(0).Groups.Add("T1")
        e.Layout.Bands(0).Groups.Add("T2")

        ' Every column starts out disabled and out of the tab order. Only the cases below that set
        ' AllowEdit and TabStop become editable, and any column not listed is hidden.
        For Each oSpalte As UltraGridColumn In e.Layout.Bands(0).Columns
            oSpalte.CellActivation = Activation.Disabled
            oSpalte.TabStop = False
            Select Case oSpalte.Key.ToUpper()
                Case "LFDNR"
                    oSpalte.Header.Caption = "Nr."
                    oSpalte.Width = 50
                    oSpalte.Group = e.Layout.Bands(0).Groups("T1")
                    oSpalte.Level = 0
                    oSpalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    oSpalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "XLOE"
                    oSpalte.Header.Caption = ""
                    oSpalte.Width = 25
                    oSpalte.Group = e.Layout.Bands(0).Groups("T1")
                    oSpalte.Level = 0
                    oSpalte.TabStop = False
                    oSpalte.Style = ColumnStyle.Button
                    oSpalte.ButtonDisplayStyle = ButtonDisplayStyle.Always
                    oSpalte.CellButtonAppearance.Image = My.Resources.trash_16
                    oSpalte.CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
                    oSpalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    oSpalte.Header.ToolTipText = "Bankverbindung löschen"
                Case "BEZ"
                    oSpalte.Header.Caption = "Bezeichnung"
                    oSpalte.Width = 200
                    oSpalte.MaxLength = 50
                    oSpalte.Group = e.Layout.Bands(0).Groups("T2")
                    oSpalte.Level = 0
                    oSpalte.TabStop = True
                    oSpalte.CellClickAction = CellClickAction.EditAndSelectText
                    oSpalte.CellActivation = Activation.AllowEdit
                    oSpalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    oSpalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "EMPFAENGER_NAME1"
                    oSpalte.Header.Caption = "abw. Empfänger"
                    oSpalte.Width = 100
                    oSpalte.MaxLength = 35
                    oSpalte.Group = e.Layout.Bands(0).Groups("T2")
                    oSpalte.Level = 0
                    oSpalte.TabStop = True
                    oSpalte.CellClickAction = CellClickAction.EditAndSelectText
                    oSpalte.CellActivation = Activation.AllowEdit
                    oSpalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    oSpalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                ' A 1-pixel-wide placeholder that gives group T1 a cell on level 1, between the
                ' trash button on level 0 and the calculate button on level 2.
                Case "XT1_LEVEL1"
                    oSpalte.Header.Caption = ""
                    oSpalte.Width = 1
                    oSpalte.Group = e.Layout.Bands(0).Groups("T1")
                    oSpalte.Level = 1
                Case "BLZ"
                    oSpalte.Header.Caption = "BLZ"
                    oSpalte.Width = 70
                    oSpalte.MaxLength = 8
                    oSpalte.Group = e.Layout.Bands(0).Groups("T2")
                    oSpalte.Level = 1
                    oSpalte.TabStop = True
                    oSpalte.CellClickAction = CellClickAction.EditAndSelectText
                    oSpalte.CellActivation = Activation.AllowEdit
                    oSpalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    oSpalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "T_BLZ"
                    oSpalte.Header.Caption = "Name der Bank"
                    oSpalte.Width = 300
                    oSpalte.Group = e.Layout.Bands(0).Groups("T2")
                    oSpalte.Level = 1
                    oSpalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    oSpalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "KONTO"
                    oSpalte.Header.Caption = "Konto-Nr."
                    oSpalte.Width = 120
                    oSpalte.Group = e.Layout.Bands(0).Groups("T2")
                    oSpalte.Level = 1
                    oSpalte.MaxLength = 15
                    oSpalte.TabStop = True
                    oSpalte.CellClickAction = CellClickAction.EditAndSelectText
                    oSpalte.CellActivation = Activation.AllowEdit
                    oSpalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    oSpalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                ' The cell text of this button is set in InitializeRow, and the button shows only
                ' while the mouse is over it.
                Case "X2BICIBAN"
                    oSpalte.Header.Caption = ""
                    oSpalte.Style = ColumnStyle.Button
                    oSpalte.ButtonDisplayStyle = ButtonDisplayStyle.OnMouseEnter
                    oSpalte.Width = 1
                    oSpalte.Group = e.Layout.Bands(0).Groups("T1")
                    oSpalte.Level = 2
                    oSpalte.CellButtonAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                Case "BIC"
                    oSpalte.Header.Caption = "BIC"
                    oSpalte.Width = 120
                    oSpalte.CharacterCasing = CharacterCasing.Upper
                    oSpalte.Group = e.Layout.Bands(0).Groups("T2")
                    oSpalte.Level = 2
                    ' A BIC holds at most 11 characters and an IBAN at most 34. Both columns force
                    ' upper case, which matches the upper-casing done in BeforeExitEditMode.
                    oSpalte.MaxLength = 11
                    oSpalte.TabStop = True
                    oSpalte.CellClickAction = CellClickAction.EditAndSelectText
                    oSpalte.CellActivation = Activation.AllowEdit
                    oSpalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    oSpalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "IBAN"
                    oSpalte.Header.Caption = "IBAN"
                    oSpalte.Width = 250
                    oSpalte.CharacterCasing = CharacterCasing.Upper
                    oSpalte.Group = e.Layout.Bands(0).Groups("T2")
                    oSpalte.Level = 2
                    oSpalte.MaxLength = 34
                    ' IBAN is edited through the form's uteIBAN editor, with its buttons always
                    ' shown.
                    oSpalte.EditorComponent = Me.uteIBAN
                    oSpalte.ButtonDisplayStyle = ButtonDisplayStyle.Always
                    oSpalte.TabStop = True
                    oSpalte.CellClickAction = CellClickAction.EditAndSelectText
                    oSpalte.CellActivation = Activation.AllowEdit
                    oSpalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    oSpalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case Else
                    oSpalte.Hidden = True
            End Select
        Next

        ' Sets the order of the columns within their groups and levels from 0 upward in one
        ' consecutive sequence. A column key missing here would throw, because this part is not
        ' inside a Try.
        intColPos = 0
        e.Layout.Bands(0).Columns("LFDNR").Header.VisiblePosition = intColPos : intColPos += 1
        e.Layout.Bands(0).Columns("XLOE").Header.VisiblePosition = intColPos : intColPos += 1
        e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = intColPos : intColPos += 1
        e.Layout.Bands(0).Columns("EMPFAENGER_NAME1").Header.VisiblePosition = intColPos : intColPos += 1
        e.Layout.Bands(0).Columns("XT1_LEVEL1").Header.VisiblePosition = intColPos : intColPos += 1
        e.Layout.Bands(0).Columns("BLZ").Header.VisiblePosition = intColPos : intColPos += 1
        e.Layout.Bands(0).Columns("T_BLZ").Header.VisiblePosition = intColPos : intColPos += 1
        e.Layout.Bands(0).Columns("KONTO").Header.VisiblePosition = intColPos : intColPos += 1
        e.Layout.Bands(0).Columns("X2BICIBAN").Header.VisiblePosition = intColPos : intColPos += 1
        e.Layout.Bands(0).Columns("BIC").Header.VisiblePosition = intColPos : intColPos += 1
        e.Layout.Bands(0).Columns("IBAN").Header.VisiblePosition = intColPos : intColPos += 1

        'Translation
        iBSTranslate.iBSTranslateGrid(Me.ugBANKVERB)

    End Sub

    ''' <summary>
    ''' X2BICIBAN is unbound, so its button text has to be written each time a row is initialized,
    ''' including the add-row.
    ''' </summary>
    Private Sub ugBANKVERB_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles ugBANKVERB.InitializeRow
        Try
            e.Row.Cells("X2BICIBAN").Value = "berechnen>"
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

End Class
