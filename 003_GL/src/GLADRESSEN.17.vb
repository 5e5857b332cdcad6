' Event handlers of the address form GLADRESSEN for the bank tab, the context and tool menus and
' the ugXIWerte grid. The IBAN button splits a German IBAN into bank code, account number and BIC
' and, once the user confirms, writes them into the active row of ugBANKVERB. Other handlers pass
' the visible rows of ugAnzeige to a dialog and reload by the returned idents, start printing,
' unlock address fields for one customer code, copy e-mail cells to the clipboard, or open modal
' dialogs. NurAnzeigen blocks edits both in the IBAN button and in ugXIWerte. Most handlers send
' exceptions to Fehlermeldung and do not rethrow them.
Imports Infragistics

Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region " PAN_BANK "

    ''' <summary>
    ''' Only the CHECK button does work. The IBAN is read from the cell's Text and the BIC from its
    ''' Value, then the IBAN is checked, split into parts and, after a Yes, written back to the
    ''' active bank row.
    ''' </summary>
    Private Sub uteIBAN_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteIBAN.EditorButtonClick
        Dim objDTA As New sevSoft.DTA
        Dim objBlz As sevSoft.DTA.BlzItem = Nothing
        Dim strIBAN As String = ""
        Dim strBIC As String = ""
        Dim strBLZ As String = ""
        Dim strKTO As String = ""
        Dim blnResult As Boolean = False

        Try

            ' In display-only mode the button does nothing, so the bank row can never be changed
            ' from here.
            If NurAnzeigen = True Then Exit Sub

            Select Case e.Button.Key.ToUpper
                Case "CHECK"
                    strIBAN = iBSStr(Me.ugBANKVERB.ActiveRow.Cells("IBAN").Text).Trim.ToUpper
                    strBIC = iBSStr(Me.ugBANKVERB.ActiveRow.Cells("BIC").Value).Trim.ToUpper

                    ' A German IBAN has 22 characters: "DE", two check digits, an 8-digit bank
                    ' code and a 10-digit account number. Any other country or length goes to the
                    ' message below.
                    If strIBAN.StartsWith("DE") = True AndAlso strIBAN.Length = 22 Then
                        ' If the check fails but the library reports an ExpectedBIC, that BIC
                        ' replaces the entered one and processing continues. The IBAN is rejected
                        ' only when no expected BIC is given.
                        blnResult = objDTA.IBANIsValid(strIBAN, strBIC)
                        If blnResult = False Then
                            If objDTA.ExpectedBIC = "" Then
                                MessageBox.Show("Die eingegebene IBAN scheint falsch zu sein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            Else
                                strBIC = objDTA.ExpectedBIC
                            End If
                        End If

                        ' The bank code is characters 5 to 12 of the IBAN; the bank name is
                        ' looked up by that code.
                        strBLZ = Mid(strIBAN, 5, 8)
                        ' The BlzItem is built from the bank code, and its Name is used both in
                        ' the message and in the T_BLZ cell.
                        objBlz = New sevSoft.DTA.BlzItem(strBLZ)
                        ' Example: DE89370400440532013000 gives bank code 37040044 and account
                        ' 0532013000. The account stays a string, so its leading zero is kept.
                        strKTO = Mid(strIBAN, 13, 10)

                        Dim strMsg As String = "Aus der eingegebenen IBAN wurden folgende Werte ermittelt:" & ControlChars.Lf & ControlChars.Lf & _
                                               "BIC: " & strBIC & ControlChars.Lf & _
                                               "BLZ: " & strBLZ & " " & objBlz.Name & ControlChars.Lf & _
                                               "Konto-Nr.: " & strKTO & ControlChars.Lf & ControlChars.Lf & _
                                               "Sollen diese Werte übernommen werden?"

                        ' The grid cells are written only on Yes. On No nothing changes, even if
                        ' the BIC was replaced above.
                        If MessageBox.Show(strMsg, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                            Me.ugBANKVERB.ActiveRow.Cells("BLZ").Value = strBLZ
                            Me.ugBANKVERB.ActiveRow.Cells("T_BLZ").Value = objBlz.Name
                            Me.ugBANKVERB.ActiveRow.Cells("KONTO").Value = strKTO
                            Me.ugBANKVERB.ActiveRow.Cells("BIC").Value = strBIC

                            ' After the values are taken over, the form level is set to 2 and
                            ' Ebene is called.
                            iBSEbene = 2
                            Ebene()
                        End If
                    Else
                        MessageBox.Show("Die IBAN ist keine deutsche IBAN oder falsche Länge für deutsche IBAN.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                ' Any other button key is ignored.
                Case Else
            End Select
        Catch ex As Exception
            ' Errors are only reported. Cells written before the error keep their new values.
            Dim nErr As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Builds a two-column table (IDENT, NAME1) from the rows shown in ugAnzeige and hands it to
    ''' GLADRESSENINTERNATIONAL.
    ''' </summary>
    Private Sub tsmiInternational_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiInternational.Click
        Dim frm As GLADRESSENINTERNATIONAL = Nothing
        Dim dt As New DataTable

        Try
            dt.Columns.Add("IDENT", GetType(Long))
            dt.Columns.Add("NAME1", GetType(String))

            ' Only the rows directly in ugAnzeige.Rows are walked, so rows of child bands are not
            ' collected.
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In DirectCast(ugAnzeige.Rows, Infragistics.Win.UltraWinGrid.RowsCollection)
                ' Group-by rows and rows hidden by a filter are skipped, so the table matches what
                ' the user sees.
                If row.IsDataRow = True AndAlso row.IsFilteredOut = False Then
                    dt.Rows.Add(iBSLng(row.Cells("IDENT").Value), iBSStr(row.Cells("NAME1").Value))
                End If
            Next

            frm = New GLADRESSENINTERNATIONAL
            frm.EindtAdressen = dt
            ' On OK the dialog's EindtAdressen, as it stands after the dialog, is passed to
            ' LadeHIADRES_ueber_IDENT. On any other result nothing is reloaded.
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                LadeHIADRES_ueber_IDENT(frm.EindtAdressen)
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex)
        Finally
            ' The Finally block closes and disposes the dialog even when the table build or the
            ' reload throws.
            If Not frm Is Nothing Then
                frm.Close()
                frm.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A normal click calls StarteDruckAbrechnung with False, while the right mouse button in the
    ''' MouseDown handler below passes True.
    ''' </summary>
    Private Sub tsmiFibuKontenDrucken_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiFibuKontenDrucken.Click
        Try
            Call Me.StarteDruckAbrechnung(False)
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    Private Sub tsmiFibuKontenDrucken_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsmiFibuKontenDrucken.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Call Me.StarteDruckAbrechnung(True)
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles cmnFUS.Opening. The menu is cancelled when the customer code is not
    ''' TELVOMEX+DALMEVIA, when the variant is Neu, or when the level is 99. Example: same customer,
    ''' variant not Neu, level 2 lets the menu open.
    ''' </summary>
    Private Sub cmnSuchfeld_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnFUS.Opening
        Try
            ' Kundenspezifisch: Adresse ändern, auch wenn Personenkontenbezeichnung befüllt ist
            If Not (iBSVariable.GLDLLVar.KundenKuerzel = "TELVOMEX+DALMEVIA" AndAlso Me.iBSVariante <> iBSEnumVariante.Neu) OrElse Me.iBSEbene = 99 Then '99=Hauptadress-Hintergrundmaske beim Einfügen
                e.Cancel = True
                Exit Sub
            End If

            ' The change item starts hidden and is shown only while NAME1 is read-only. A new
            ' record has editable fields, so there is nothing to unlock.
            Me.tsmiFUSaendern.Visible = False
            If iBSVariable.GLDLLVar.KundenKuerzel = "TELVOMEX+DALMEVIA" AndAlso Me.uteNAME1.ReadOnly = True Then
                ' Bei Neuanlage ReadOnly = False
                Me.tsmiFUSaendern.Visible = True
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Counts FIPERS rows that point to this address. Because OrElse short-circuits, a count of 0
    ''' unlocks at once and the question is asked only when person accounts exist.
    ''' </summary>
    Private Sub tsmiFUSaendern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiFUSaendern.Click
        Dim cmd As Odbc.OdbcCommand = Nothing

        Try
            cmd = New Odbc.OdbcCommand
            ' The shared connection cnnPGMDBIBS is used as it is. It is not opened or closed here,
            ' so it must already be open.
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT COUNT(*) FROM FIPERS WHERE IDENT_ADRESSE = ?"
            cmd.CommandType = CommandType.Text
            ' ODBC binds the ? placeholder by position, so only the order of the parameters
            ' matters.
            cmd.Parameters.Add("IDENT_ADRESSE", Odbc.OdbcType.Numeric).Value = iBSLng(Me.uneIDENT.Value)
            If iBSInt(cmd.ExecuteScalar) = 0 OrElse _
                MessageBox.Show("Achtung: Durch die Änderung der Adresse wird auch die Personenkontenbezeichnung geändert. Wollen Sie das?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ' Nothing in this handler locks the fields again, so they stay editable once
                ' unlocked.
                Me.uteNAME1.ReadOnly = False ' Ja: Name 1
                Me.uteNAME2.ReadOnly = False ' Name 2
                Me.uteNAME3.ReadOnly = False ' Name 3
                Me.uteNAME4.ReadOnly = False ' Name 4
                Me.uteVNAME.ReadOnly = False ' VorName
                Me.uteSTR.ReadOnly = False ' Strasse
                Me.ucboLKZ.ReadOnly = False
                Me.utePLZ_STR.ReadOnly = False 'PLZ
                Me.uteORT.ReadOnly = False ' Ort
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex)
        Finally
            ' Only the command is disposed, and the shared connection stays open.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sets up ugXIWerte as a fixed list sorted by NR in which only the WERT column can be edited.
    ''' </summary>
    Private Sub ugXIWerte_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugXIWerte.InitializeLayout
        With e.Layout
            .EmptyRowSettings.ShowEmptyRows = True
            .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastVisible
            .UseFixedHeaders = True
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            .Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
            .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver
            .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            ' The grid can be updated only outside display-only mode, and per column only WERT
            ' allows editing.
            If NurAnzeigen Then
                .Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
            Else
                .Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
            End If

            .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.None
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
            .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            iBSuGrid_InitializeFilterRow(ugGruppen)

            .Bands(0).Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
            ' False means ascending, so the rows are in NR order.
            .Bands(0).SortedColumns.Add("NR", False)
            .Bands(0).ColHeadersVisible = False
            ' Every column starts as not editable and outside the tab order, and unknown columns
            ' are hidden. Only WERT is switched back to editable with a tab stop.
            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Bands(0).Columns
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                col.TabStop = False
                Select Case col.Key.ToLower
                    Case "nr"
                        col.Header.Caption = ""
                        col.Width = 50
                        col.MinWidth = col.Width
                        col.MaxWidth = col.Width
                        ' "000" pads to three digits, for example 7 is shown as 007.
                        col.Format = "000"
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "bez"
                        col.Header.Caption = ""
                        ' NR and WERT are fixed by equal Min and Max widths, so under
                        ' ResizeAllColumns the width-1 BEZ column takes the rest of the space.
                        col.Width = 1
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "wert"
                        col.Header.Caption = "Wert"
                        col.Width = 100
                        col.MinWidth = col.Width
                        col.MaxWidth = col.Width
                        col.Format = "N2"
                        ' The mask allows up to nine integer digits with a thousands separator and
                        ' two decimals, shown with N2.
                        col.MaskInput = "nnnnnn,nnn.nn"
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.TabStop = True
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    Case Else
                        col.Hidden = True
                End Select
            Next

            ' Fixes the column order NR, BEZ, WERT (positions 0, 1, 2), whatever order the source
            ' has.
            Dim intVP As Integer : intVP = 0
            .Bands(0).Columns("NR").Header.VisiblePosition = intVP : intVP += 1
            .Bands(0).Columns("BEZ").Header.VisiblePosition = intVP : intVP += 1
            .Bands(0).Columns("WERT").Header.VisiblePosition = intVP : intVP += 1

            iBSTranslate.iBSTranslateGrid(ugBranche)
        End With
    End Sub

    ''' <summary>
    ''' The column depends on the band of the active row: E_MAIL1 in band 0, EMAIL1 in band 1, and
    ''' nothing in other bands. No active row, or an empty value that Clipboard.SetText refuses,
    ''' ends in Fehlermeldung.
    ''' </summary>
    Private Sub tsmiEmail12Clipboard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiEmail12Clipboard.Click
        Try
            Select Case Me.ugAnzeige.ActiveRow.Band.Index()
                Case 0
                    Clipboard.SetText(iBSStr(Me.ugAnzeige.ActiveRow.Cells("E_MAIL1").Value).TrimEnd())
                Case 1
                    Clipboard.SetText(iBSStr(Me.ugAnzeige.ActiveRow.Cells("EMAIL1").Value).TrimEnd())
            End Select
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the second address: INTERN_EMAIL in band 0, EMAIL2 in band 1.
    ''' </summary>
    Private Sub tsmiEmail22Clipboard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiEmail22Clipboard.Click
        Try
            Select Case Me.ugAnzeige.ActiveRow.Band.Index()
                Case 0
                    Clipboard.SetText(iBSStr(Me.ugAnzeige.ActiveRow.Cells("INTERN_EMAIL").Value).TrimEnd())
                Case 1
                    Clipboard.SetText(iBSStr(Me.ugAnzeige.ActiveRow.Cells("EMAIL2").Value).TrimEnd())
            End Select
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the dialog modally and disposes it in Finally. The dialog gets no data from this form.
    ''' </summary>
    Private Sub tsmiFuSSL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiFuSSL.Click
        Dim frm As GLADRESSENFUSSL = Nothing

        Try
            frm = New GLADRESSENFUSSL
            frm.ShowDialog()
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex)
        Finally
            If Not frm Is Nothing Then
                frm.Close()
                frm.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same modal open-and-dispose pattern as the dialog above.
    ''' </summary>
    Private Sub tsmiFuSHoehneSL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiFuSHoehneSL.Click
        Dim frm As GLADRESSENHOEHNESL = Nothing

        Try
            frm = New GLADRESSENHOEHNESL
            frm.ShowDialog()
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex)
        Finally
            If Not frm Is Nothing Then
                frm.Close()
                frm.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same modal open-and-dispose pattern, here for GLADRESSENMAIL.
    ''' </summary>
    Private Sub tsmiGLAdressenMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiGLAdressenMail.Click
        Dim frm As GLADRESSENMAIL = Nothing

        Try
            frm = New GLADRESSENMAIL
            frm.ShowDialog()
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex)
        Finally
            If Not frm Is Nothing Then
                frm.Close()
                frm.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to GLAdressenNetPhone. Exceptions from it are reported here.
    ''' </summary>
    Private Sub tsmiGLAdressenNetPhone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiGLAdressenNetPhone.Click
        Try
            Call GLAdressenNetPhone()
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    Private Sub tsmiCheckUStId_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiCheckUStId.Click
    End Sub


End Class
