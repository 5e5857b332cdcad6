' Part of the FIBANKEN form for bank records: it sets up the dropdown combos and the display grid,
' exports that grid to Excel, deletes the current bank record, and converts a bank code and
' account number into BIC and IBAN. The combo handlers all follow one pattern: show one or two
' text columns, hide every other column and size the visible column to its content. The delete
' path shares the connection and transaction objects cnnPGM, transPGM, daFIBANK, dtFIBANK and
' drFIBANK with the rest of the form. It writes a change-log entry inside the same transaction as
' the DELETE, then drops the matching row from dtHIBANK and re-selects a neighbouring grid row.
Imports iBSWindowsControls2.GotCodeFrameWork
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports sevSoft.DTA

Partial Public Class FIBANKEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Layout der UltraGrids einstellen"
    ''' <summary>
    ''' Shows only the KZ_VERARB column, without headers, and displays the stored codes 1 to 3 as
    ''' text instead of raw numbers.
    ''' </summary>
    Private Sub ucboKZ_VERARB_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboKZ_VERARB.InitializeLayout
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        ' The second argument is the descending flag, so False sorts the codes in ascending order.
        e.Layout.Bands(0).SortedColumns.Add("KZ_VERARB", False)
        ' A cell holding 2 displays "Kontoauszug mit Auszugsnummer"; a code that is not in the
        ' list is shown as its raw value.
        Dim vlValueListDateiart As New ValueList
        vlValueListDateiart.ValueListItems.Add(1, "Kontoauszug mit Auszugs- und Blattnummer")
        vlValueListDateiart.ValueListItems.Add(2, "Kontoauszug mit Auszugsnummer")
        vlValueListDateiart.ValueListItems.Add(3, "Kontoauszug pro Buchungstag")
        For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case column.Key.ToUpper
                Case "KZ_VERARB"
                    ' Width is set to 1 first so PerformAutoResize sizes the column purely from
                    ' the text of the visible rows; ExtendLastColumn then stretches this single
                    ' column across the rest of the dropdown.
                    column.Width = 1
                    column.ValueList = vlValueListDateiart
                    column.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    column.Hidden = True
            End Select
        Next

        ' Each assignment takes the next position and then increments i, so the order of these
        ' lines sets the column order.
        Dim i As Integer = 0
        e.Layout.Bands(0).Columns("KZ_VERARB").Header.VisiblePosition = i : i = i + 1
    End Sub
    ''' <summary>
    ''' Same layout as the KZ_VERARB combo, but for KZ_VERFAHREN with codes 0 to 3 and no explicit
    ''' sort.
    ''' </summary>
    Private Sub ucboKZ_VERFAHREN_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboKZ_VERFAHREN.InitializeLayout
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        ' Code 0 maps to "ohne", so an unset procedure still shows readable text.
        Dim vlValueListDateiart As New ValueList
        vlValueListDateiart.ValueListItems.Add(0, "ohne")
        vlValueListDateiart.ValueListItems.Add(1, "DTAUS/DTAZV")
        vlValueListDateiart.ValueListItems.Add(2, "SEPA")
        vlValueListDateiart.ValueListItems.Add(3, "Multiline")
        For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case column.Key.ToUpper
                Case "KZ_VERFAHREN"
                    column.Width = 1
                    column.ValueList = vlValueListDateiart
                    column.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    column.Hidden = True
            End Select
        Next

        Dim i As Integer = 0
        e.Layout.Bands(0).Columns("KZ_VERFAHREN").Header.VisiblePosition = i : i = i + 1
    End Sub
    ''' <summary>
    ''' Fills the display-only XSACH_KTO_BEZ cell from SACH_KTO each time a grid row is initialised.
    ''' </summary>
    Private Sub ugAnzeige_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugAnzeige.InitializeRow
        Try
            ' Only positive account numbers are looked up; 0 or a value that converts to 0 clears
            ' the description to DBNull.
            If iBSLng(e.Row.Cells("SACH_KTO").Value) > 0 Then
                e.Row.Cells("XSACH_KTO_BEZ").Value = SACH_KTO_BEZ(iBSLng(e.Row.Cells("SACH_KTO").Value))
            Else
                e.Row.Cells("XSACH_KTO_BEZ").Value = DBNull.Value
            End If
            ' Commits the changed cell value to the bound data row, so the description is stored
            ' with the row and not only on screen.
            e.Row.Update()
        Catch ex As Exception
            ' Exceptions go to Fehlermeldung together with the current stack trace and are not
            ' rethrown, so a failed lookup leaves the row as it is.
            Dim dlgError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub
#End Region

#Region " Menüpunkt 'Excel-Ausgabe' "
    ''' <summary>
    ''' The outer Try/Finally restores the cursor even when the inner error handling itself throws.
    ''' </summary>
    Private Sub tsmiAusgabeExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAusgabeExcel.Click
        Try
            Try
                Me.Cursor = Cursors.WaitCursor
                ' GetTempFileName creates an empty .tmp file, which is deleted again. The export goes to a second file
                ' with the same base name and the extension .XLS. For example, tmp1A2B.tmp leads
                ' to tmp1A2B.XLS.
                Dim strDatei As String = My.Computer.FileSystem.GetTempFileName
                System.IO.File.Delete(strDatei)
                strDatei = System.IO.Path.GetDirectoryName(strDatei) & "\" & System.IO.Path.GetFileNameWithoutExtension(strDatei) & ".XLS"
                ' Exports the ugAnzeige grid to the .XLS path built above.
                Me.xlsAusgabe.Export(ugAnzeige, strDatei)
                ' Opens the exported file with the program associated with .XLS; this handler does
                ' not delete the file afterwards.
                System.Diagnostics.Process.Start(strDatei)
            Catch ex As Exception
                Dim dlgError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            End Try
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region " Eintrag löschen "
    ''' <summary>
    ''' Deletes the displayed bank record after the user confirms, then moves the selection to a
    ''' neighbouring row.
    ''' </summary>
    Private Sub tsbLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLoeschen.Click
        Dim iBANKNR As Integer = 0
        Dim intActiveRow As Integer = ugAnzeige.ActiveRow.Index
        ' Nothing happens unless a bank number greater than 0 is loaded in uneBANKNR.
        If iBSInt(uneBANKNR.Value) > 0 Then

            ' Button2 is the default, so pressing Enter answers No.
            If MessageBox.Show("Soll der angezeigte Satz wirklich gelöscht werden ?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                intActiveRow = ugAnzeige.ActiveRow.Index

                ' The delete command is bound to the new transaction so that the DELETE and the
                ' change-log entry commit or roll back together.
                transPGM = cnnPGM.BeginTransaction
                daFIBANK.DeleteCommand.Transaction = transPGM
                ' This only marks the row as Deleted in dtFIBANK; the database DELETE runs later
                ' in daFIBANK.Update.
                drFIBANK.Delete()

                Try

                    ' The change log is written while the row is still in the Deleted state and
                    ' before Update accepts the change, inside the same transaction.
                    VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(iBSVariable.GLDLLVar.Firma, iBSVariable.GLDLLVar.Benutzer, Me.Name, "FIBANK", dtFIBANK, transPGM)

                    daFIBANK.Update(dtFIBANK)

                    ' Commit runs only after both the change-log write and the DELETE have
                    ' succeeded.
                    transPGM.Commit()

                    ' Removes from the in-memory dtHIBANK the first live row with the same BANKNR.
                    ' Rows already marked Deleted are skipped because reading a field of a deleted
                    ' DataRow throws. This change is not written back here.
                    For i As Integer = 0 To dtHIBANK.Rows.Count - 1
                        If dtHIBANK.Rows(i).RowState <> System.Data.DataRowState.Deleted AndAlso iBSInt(dtHIBANK.Rows(i)("BANKNR")) = iBSInt(uneBANKNR.Value) Then
                            dtHIBANK.Rows(i).Delete()
                            Exit For
                        End If
                    Next

                Catch ex As Exception
                    ' Rollback undoes the database work; RejectChanges turns the Deleted mark in
                    ' dtFIBANK back so the form still holds the record.
                    transPGM.Rollback()
                    dtFIBANK.RejectChanges()

                    MessageBox.Show("Satz kann nicht gelöscht werden [" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                End Try

            Else

            End If

            ' Resets the form to level 1 through Ebene before choosing a new active row. This also
            ' runs when the user answers No.
            iBSEbene = 1
            Ebene()

            ' After the list changes, picks a row near the old one. Example: deleting index 5 of 6
            ' rows leaves 5 rows, and 5 = 5, so index 4 (the new last row) is activated. Deleting
            ' index 2 of 6 activates index 2, the row that followed. Deleting index 0 with rows
            ' left activates row 0. If the grid is empty, LeseFIBANK(0) is called.
            If intActiveRow > 0 And ugAnzeige.Rows.Count = intActiveRow Then
                ugAnzeige.Rows(intActiveRow - 1).Activated = True
                iBANKNR = CInt(ugAnzeige.ActiveRow.Cells("BANKNR").Value)
            ElseIf intActiveRow > 0 Then
                ugAnzeige.Rows(intActiveRow).Activated = True
                iBANKNR = CInt(ugAnzeige.ActiveRow.Cells("BANKNR").Value)
            ElseIf intActiveRow = 0 And ugAnzeige.Rows.Count > 0 Then
                ugAnzeige.Rows(intActiveRow).Activated = True
                iBANKNR = CInt(ugAnzeige.ActiveRow.Cells("BANKNR").Value)
            Else
                LeseFIBANK(0)
            End If

            uneBANKNR.Select()
        End If
    End Sub
    ''' <summary>
    ''' The menu item reuses the toolbar button's click, so both run the same delete path.
    ''' </summary>
    Private Sub tsmiMaskeLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeLoeschen.Click
        tsbLoeschen.PerformClick()
    End Sub
#End Region

#Region "InitalizeLayout UltraCombo"
    ''' <summary>
    ''' Shows only the text column T_SEPA_UEBERWEISUNG. No sort is set, so rows keep the order of
    ''' the data source. Layout errors are reported instead of being thrown.
    ''' </summary>
    Private Sub ucboSEPA_UEBERWEISUNG_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboSEPA_UEBERWEISUNG.InitializeLayout
        Try
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Bands(0).ColHeadersVisible = False
            e.Layout.Bands(0).HeaderVisible = False
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                Select Case column.Key.ToUpper
                    Case "T_SEPA_UEBERWEISUNG"
                        column.Width = 1
                        column.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        column.Hidden = True
                End Select
            Next

            Dim i As Integer = 0
            e.Layout.Bands(0).Columns("T_SEPA_UEBERWEISUNG").Header.VisiblePosition = i : i = i + 1

        Catch ex As Exception
            Dim dlgError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try

    End Sub
    ''' <summary>
    ''' Same layout as the SEPA transfer combo, applied to the direct-debit column
    ''' T_SEPA_LASTSCHRIFT.
    ''' </summary>
    Private Sub ucboSEPA_LASTSCHRIFT_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboSEPA_LASTSCHRIFT.InitializeLayout
        Try
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Bands(0).ColHeadersVisible = False
            e.Layout.Bands(0).HeaderVisible = False
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                Select Case column.Key.ToUpper
                    Case "T_SEPA_LASTSCHRIFT"
                        column.Width = 1
                        column.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        column.Hidden = True
                End Select
            Next

            Dim i As Integer = 0
            e.Layout.Bands(0).Columns("T_SEPA_LASTSCHRIFT").Header.VisiblePosition = i : i = i + 1

        Catch ex As Exception
            Dim dlgError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub
#End Region

#Region " Bankleitzahl/Konto-Nr. nach BIC/IBAN umwandeln "
    ''' <summary>
    ''' Uses sevSoft.DTA's BlzItem to fill the BIC from the bank code and to calculate the IBAN from
    ''' the bank code and the account number.
    ''' </summary>
    Private Sub btnBLZKTO2BICIBAN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBLZKTO2BICIBAN.Click
        Dim bloblz As BlzItem = Nothing
        Try
            ' Only the lower bound is checked: 1234567 is rejected as too short, while 12345678
            ' passes.
            If iBSLng(uneBLZ.Value) < 10000000 Then
                MessageBox.Show("Bankleitzahl zu kurz (8 Stellen)", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uneBLZ.Focus()
                Exit Sub
            End If

            ' The bank code is passed as the string of its numeric value; any value that passes
            ' the check above has no leading zero to lose.
            bloblz = New BlzItem(iBSLng(uneBLZ.Value).ToString)
            If bloblz.IsValid Then
                ' The BIC is written as soon as the bank code is valid, even if the IBAN
                ' calculation below fails.
                uteSWIFT.Text = bloblz.BIC
                Dim strKTONR As String = ""
                ' Keeps only the digits of the account field (Mid is 1-based): "12 345-6" becomes
                ' "123456".
                For i As Integer = 1 To uteBANKKTO.Text.Length
                    If Mid(uteBANKKTO.Text, i, 1) >= "0" AndAlso Mid(uteBANKKTO.Text, i, 1) <= "9" Then
                        strKTONR = strKTONR & Mid(uteBANKKTO.Text, i, 1)
                    End If
                Next
                ' CalcIBAN reports success as a Boolean; on failure its ErrCode is shown and the
                ' IBAN field is left unchanged.
                If bloblz.CalcIBAN(strKTONR) Then
                    uteIBAN.Text = bloblz.IBAN
                Else
                    MessageBox.Show("Konto-Nr. kann nicht in IBAN umgewandelt werden (" & bloblz.ErrCode.ToString & ")", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show("BLZ nicht gefunden (" & bloblz.ErrCode.ToString & ")", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            Dim dlgError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub
#End Region

#Region "InitalizeLayout UltraCombo"
    ''' <summary>
    ''' One handler serves both ucboBELKR_BUCHEN and ucboBELKR_AZV. It shows ID then BEZ, sorted by
    ''' ID in ascending order.
    ''' </summary>
    Private Sub ucboBELKR_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboBELKR_BUCHEN.InitializeLayout, ucboBELKR_AZV.InitializeLayout
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        e.Layout.Bands(0).SortedColumns.Add("ID", False)

        For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case column.Key.ToUpper
                Case "ID"
                    column.Width = 80
                    ' The "00" format pads single-digit IDs, so 5 shows as "05".
                    column.Format = "00"
                    column.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case "BEZ"
                    column.Width = 1
                    column.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    column.Hidden = True
            End Select
        Next

        Dim i As Integer = 0
        e.Layout.Bands(0).Columns("ID").Header.VisiblePosition = i : i = i + 1
        e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = i : i = i + 1
    End Sub
    ''' <summary>
    ''' A row whose ID is DBNull is pinned at the top and gets 3 pixels of space after it, which
    ''' separates it from the real entries. This applies to both BELKR combos.
    ''' </summary>
    Private Sub ucboBELKR_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ucboBELKR_BUCHEN.InitializeRow, ucboBELKR_AZV.InitializeRow
        Try
            If e.Row.Cells("ID").Value Is DBNull.Value Then
                e.Row.Fixed = True
                e.Row.RowSpacingAfter = 3
            End If
        Catch ex As Exception
            Dim dlgError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Same layout as the BELKR combos, for ucboNDL_BUCHEN and ucboNDL_AZV, but without the "00"
    ''' format on ID.
    ''' </summary>
    Private Sub ucboNDL_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboNDL_BUCHEN.InitializeLayout, ucboNDL_AZV.InitializeLayout
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        e.Layout.Bands(0).SortedColumns.Add("ID", False)

        For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case column.Key.ToUpper
                Case "ID"
                    column.Width = 80
                    column.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case "BEZ"
                    column.Width = 1
                    column.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    column.Hidden = True
            End Select
        Next

        Dim i As Integer = 0
        e.Layout.Bands(0).Columns("ID").Header.VisiblePosition = i : i = i + 1
        e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = i : i = i + 1
    End Sub
    ''' <summary>
    ''' As for the BELKR combos, a DBNull ID row is pinned at the top with 3 pixels of spacing after
    ''' it.
    ''' </summary>
    Private Sub ucboNDL_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ucboNDL_BUCHEN.InitializeRow, ucboNDL_AZV.InitializeRow
        Try
            If e.Row.Cells("ID").Value Is DBNull.Value Then
                e.Row.Fixed = True
                e.Row.RowSpacingAfter = 3
            End If
        Catch ex As Exception
            Dim dlgError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub
#End Region

#Region "InitalizeRow UltraCombo"
    ''' <summary>
    ''' Greys out the text of two specific pain.001 versions and adds 3 pixels of spacing before
    ''' three specific versions, which visually groups the list. The comparisons are exact,
    ''' case-sensitive string matches.
    ''' </summary>
    Private Sub ucboSEPA_UEBERWEISUNG_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ucboSEPA_UEBERWEISUNG.InitializeRow
        Try
            If iBSStr(e.Row.Cells("SEPA_UEBERWEISUNG").Value) = "pain.001.002.03" OrElse iBSStr(e.Row.Cells("SEPA_UEBERWEISUNG").Value) = "pain.001.003.03" Then
                e.Row.Cells("T_SEPA_UEBERWEISUNG").Appearance.ForeColor = Color.Gainsboro
            End If
            If iBSStr(e.Row.Cells("SEPA_UEBERWEISUNG").Value) = "pain.001.002.03" OrElse iBSStr(e.Row.Cells("SEPA_UEBERWEISUNG").Value) = "v30" OrElse iBSStr(e.Row.Cells("SEPA_UEBERWEISUNG").Value) = "pain.001.001.03" Then
                e.Row.RowSpacingBefore = 3
            End If
        Catch ex As Exception
            Dim dlgError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Same treatment for the direct-debit versions: two pain.008 versions are greyed, and spacing
    ''' is added before "pain.008.002.02" and "v30".
    ''' </summary>
    Private Sub ucboSEPA_LASTSCHRIFT_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ucboSEPA_LASTSCHRIFT.InitializeRow
        Try
            If iBSStr(e.Row.Cells("SEPA_LASTSCHRIFT").Value) = "pain.008.002.02" OrElse iBSStr(e.Row.Cells("SEPA_LASTSCHRIFT").Value) = "pain.008.003.02" Then
                e.Row.Cells("T_SEPA_LASTSCHRIFT").Appearance.ForeColor = Color.Gainsboro
            End If
            If iBSStr(e.Row.Cells("SEPA_LASTSCHRIFT").Value) = "pain.008.002.02" OrElse iBSStr(e.Row.Cells("SEPA_LASTSCHRIFT").Value) = "v30" Then
                e.Row.RowSpacingBefore = 3
            End If
        Catch ex As Exception
            Dim dlgError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

#End Region

End Class
