' Saves an address record and reacts to edits on the address form's fields. Saving at iBSEbene 2
' first runs Pruefungen, then writes GLADRES, GLADPOST, GLADKLZW, GLADBEM and GLBANKVERB, and
' optionally the SDS and XI data, inside one transaction on cnnPGMDBIBS. It commits only if every
' step returned True, then copies the saved row into dtHIADRES, reselects the grid row, rereads
' the record and returns to level 1. Most field handlers follow one pattern. Once a GLADRES row is
' loaded and neither KeineEvents nor NurAnzeigen is set, the first edit of a record with an IDENT
' switches iBSEbene to 2 through Ebene(); an edit without one is undone; edits to address fields
' set Adresse2SDS. Postcode fields open a GLPLZSuchen lookup, and the country combo fills the
' country code, currency and language. Each handler passes its exceptions to Fehlermeldung.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports CYLARIA.ENTW

Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Buttons"
    ''' <summary>
    ''' Branches on iBSEbene: at 2 it saves, at 99 it loads the search results, and at any other
    ''' level it only sets and resets the cursor. Every Exit Sub below still runs the Finally block,
    ''' so the wait cursor is always restored.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        Dim drNew As DataRow = Nothing
        Dim GesamtOK As Boolean = True
        Dim iSelectRow As Integer = 0
        ' TransOffen is True only while transPGM is open and not yet committed or rolled back, so
        ' the Catch block rolls back only a transaction that is still pending.
        Dim TransOffen As Boolean = False

        Try
            Cursor = Cursors.WaitCursor

            If iBSEbene = 2 Then
                If NurAnzeigen Then Exit Sub

                If iBSVariante = iBSEnumVariante.Neu OrElse iBSVariante = iBSEnumVariante.Aendern Then
                    ' The checks run before BeginTransaction, so a record that fails them leaves
                    ' no transaction to roll back.
                    If Not Pruefungen() Then Exit Sub
                    ' All writers below share transPGM, and each one runs only while GesamtOK is
                    ' still True. The first writer that returns False skips every later one and
                    ' leads to the rollback further down.
                    transPGM = cnnPGMDBIBS.BeginTransaction
                    TransOffen = True

                    '#### GLADRES #################################################################################
                    GesamtOK = SchreibeGLADRES(CType(uneIDENT.Value, Long))

                    '##### GLADPOST ###############################################################################
                    If GesamtOK Then GesamtOK = SchreibeGLADPOST(CType(uneIDENT.Value, Long))

                    '##### GLADKLZW ###############################################################################
                    If GesamtOK Then GesamtOK = SchreibeGLADKLZW(CType(uneIDENT.Value, Long))

                    '##### GLADBEM #################################################################################
                    If GesamtOK Then GesamtOK = SchreibeGLADBEM(CType(uneIDENT.Value, Long))

                    '##### GLBANKVERB ##############################################################################
                    If GesamtOK Then GesamtOK = SchreibeGLBANKVERB(CType(uneIDENT.Value, Long))

                    '##### SDS ###################################################################################
                    If GesamtOK AndAlso iBSVariable.GLDLLVar.SDSAdresse = "JA" AndAlso iBSLng(dtGLADRES.Rows(0)("LOCK_ID")) = 836883 Then
                        ' This branch is taken only when SDSAdresse is "JA" and the loaded row's
                        ' LOCK_ID equals 836883. After SchreibeSDS succeeds, each child row of the
                        ' active grid row is passed to InitialisiereSDSAnsprechpartner, which does
                        ' not change GesamtOK.
                        GesamtOK = SchreibeSDS()
                        'SDS Ansprechpartner
                        If GesamtOK AndAlso ugAnzeige.ActiveRow IsNot Nothing AndAlso ugAnzeige.ActiveRow.HasChild Then
                            Dim uglRow As UltraGridRow
                            For Each uglRow In ugAnzeige.ActiveRow.ChildBands(0).Rows
                                InitialisiereSDSAnsprechpartner(uglRow)
                            Next
                        End If
                    ElseIf GesamtOK AndAlso iBSVariable.GLDLLVar.SDSAdresse = "JA" AndAlso iBSLng(dtGLADRES.Rows(0)("LOCK_ID")) <> 836883 Then
                        ' With SDSAdresse "JA" and any other LOCK_ID, SchreibeSDS_Loesen runs
                        ' instead. If SDSAdresse is not "JA", neither SDS writer runs.
                        GesamtOK = SchreibeSDS_Loesen()
                    End If

                    ' The XI tables are written only when MitXI is set. IDENT is boxed to Object
                    ' before it is passed to iBSLng.
                    If MitXI Then
                        '###### XIWERTE ############################################
                        If GesamtOK Then GesamtOK = SchreibeXIWERTE(iBSLng(CType(uneIDENT.Value, Object)))
                        '###### XIBEMERKUNG ############################################
                        If GesamtOK Then GesamtOK = SchreibeXIBEMERKUNG(iBSLng(CType(uneIDENT.Value, Object)))
                    End If

                    ' TransOffen is cleared before Rollback, so if Rollback itself throws, the
                    ' Catch block will not try a second rollback. After a failure the form stays
                    ' at level 2 with focus on the salutation, so the user can correct the input
                    ' and save again.
                    If GesamtOK Then
                        transPGM.Commit()
                        TransOffen = False
                    Else
                        TransOffen = False
                        transPGM.Rollback()
                        ucboANREDE.Focus()
                        Exit Sub
                    End If

                    ' Copies the saved GLADRES row into the dtHIADRES list. A new record gets a
                    ' fresh row keyed by IDENT, and a changed record is found by a linear search
                    ' on IDENT.
                    If GesamtOK = True Then
                        If iBSVariante = iBSEnumVariante.Neu Then
                            drNew = dtHIADRES.NewRow
                            drNew("IDENT") = CType(dtGLADRES.Rows(0)("IDENT"), Long)
                            dtHIADRES.Rows.Add(drNew)
                        ElseIf iBSVariante = iBSEnumVariante.Aendern Then
                            ' The search stops at the first row whose IDENT matches the edited
                            ' record.
                            For iZeile As Integer = 0 To dtHIADRES.Rows.Count - 1 Step 1
                                If CType(dtHIADRES.Rows(iZeile)("IDENT"), Long) = CType(uneIDENT.Value, Long) Then
                                    drNew = dtHIADRES.Rows(iZeile)
                                    Exit For
                                End If
                            Next
                        End If
                        ' Only columns that exist in both tables are copied. Other dtHIADRES
                        ' columns keep their previous values, or stay DBNull in a row that was
                        ' just added.
                        For Each dcNew As DataColumn In dtHIADRES.Columns
                            If dtGLADRES.Columns.Contains(dcNew.ColumnName) Then
                                drNew(dcNew.ColumnName) = dtGLADRES.Rows(0)(dcNew.ColumnName)
                            End If
                        Next
                        ' Works out which grid row to reactivate. For a new record the grid is
                        ' scanned for its IDENT. If nothing matches, the loop leaves iSelectRow at
                        ' Rows.Count; with 5 rows it ends at 5, and the check 5 <= 4 below skips
                        ' activation.
                        If iBSVariante = iBSEnumVariante.Neu Then
                            For iSelectRow = 0 To ugAnzeige.Rows.Count - 1 Step 1
                                If CType(ugAnzeige.Rows(iSelectRow).Cells("IDENT").Value, Long) = CType(uneIDENT.Value, Long) Then
                                    Exit For
                                End If
                            Next
                        ElseIf iBSVariante = iBSEnumVariante.Aendern Then
                            ' For a changed record, the row that was active during editing is
                            ' reused.
                            iSelectRow = ugAnzeige.ActiveRow.Index
                        End If
                    Else
                        MessageBox.Show("Der Satz wurde nicht gespeichert. Bitte wiederholen Sie den Vorgang", Me.Text, MessageBoxButtons.OK)
                    End If

                Else
                    ' Reached for any iBSVariante other than Neu or Aendern. Execution still
                    ' continues to clear the grid selection and return to level 1.
                    MessageBox.Show("Ungültige Funktion", Me.Text, MessageBoxButtons.OK)
                End If
                '###########################################################################################
                ugAnzeige.ActiveRow = Nothing
                ' Runs from the last index down, so that deselecting rows does not shift the
                ' indices still to be visited.
                For Index As Integer = ugAnzeige.Selected.Rows.Count - 1 To 0 Step -1
                    ugAnzeige.Selected.Rows(Index).Selected = False
                Next

                ' Reactivates the chosen row only if it is still within the grid's current row
                ' count.
                If ugAnzeige.Rows.Count > 0 Then
                    If iSelectRow <= ugAnzeige.Rows.Count - 1 Then
                        ugAnzeige.Rows(iSelectRow).Activated = True
                    End If
                End If

                If iBSVariante = iBSEnumVariante.Aendern OrElse iBSVariante = iBSEnumVariante.Neu Then
                    ' Rereads the saved record from the database, so the form shows the stored
                    ' values rather than the edited ones.
                    LeseGLADRES(CType(uneIDENT.Value, Long))
                End If

                '#######################################################################################################

                iBSEbene = 1
                ' Ebene() is called after iBSEbene is set back to 1, then MacheStatistik runs and
                ' focus returns to the salutation field.
                Ebene()
                MacheStatistik()
                ucboANREDE.Select()

            ElseIf iBSEbene = 99 Then    '########## Telefonische bzw. Hilfsuche #############################################
                ' At level 99 the same button finishes the telephone or helper search: it loads
                ' HIADRES and ends search mode with False.
                LadeHIADRES()
                EndeSuchen(False)
            End If

        Catch ex As Exception
            ' Any exception rolls back a pending transaction. Errors from the rollback itself are
            ' swallowed, so the original exception is the one reported.
            If TransOffen Then
                TransOffen = False
                Try
                    transPGM.Rollback()
                Catch
                End Try
            End If
            ' Building the Fehlermeldung with the current stack trace and the exception is the
            ' whole error handling; the object is not used afterwards.
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub
#End Region

#Region "utePLZ_STR"
    ''' <summary>
    ''' Runs when the street postcode loses focus. The lookup dialog opens only when a postcode is
    ''' entered and the town is empty. Because the ValueChanged handler empties the town on every
    ''' postcode edit, a newly typed postcode always leads to the lookup.
    ''' </summary>
    Private Sub utePLZ_STR_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles utePLZ_STR.Validated
        Dim objSuche As GLPLZSuchen = Nothing
        Try
            ' At level 99 (search mode) no lookup is offered.
            If iBSEbene = 99 Then Exit Sub

            If utePLZ_STR.Text.Trim <> "" AndAlso uteORT.Text.Trim = "" Then
                objSuche = New GLPLZSuchen
                objSuche.EinSuchArt = "SUCHEN"
                ' The lookup is limited to the country currently chosen in ucboLKZ.
                objSuche.EinLKZ = ucboLKZ.Value
                objSuche.EinPLZ = utePLZ_STR.Text.TrimEnd
                ' The fields are overwritten only when the dialog returns OK together with a
                ' selected row. Otherwise the typed postcode stays as it is and the town stays
                ' empty.
                If objSuche.ShowDialog() = DialogResult.OK AndAlso objSuche.RueckdrGLPLZ IsNot Nothing Then
                    With objSuche.RueckdrGLPLZ
                        ' The postcode is written before the town, because a change to the
                        ' postcode runs its ValueChanged handler, which empties uteORT. Written in
                        ' the other order, the town would be erased again.
                        utePLZ_STR.Text = .Item("PLZ").ToString.TrimEnd
                        uteORT.Text = .Item("NAME").ToString.TrimEnd
                    End With
                End If
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            ' The dialog is closed and disposed in every case, including when the lookup throws.
            If objSuche IsNot Nothing Then
                objSuche.Close()
                objSuche.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Any postcode edit puts the record into level 2, or undoes the edit when there is no record
    ''' with a positive IDENT. It also empties the town, so the Validated handler will look the town
    ''' up again.
    ''' </summary>
    Private Sub utePLZ_STR_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles utePLZ_STR.ValueChanged
        Try
            If KeineEvents OrElse dtGLADRES.Rows.Count = 0 Then Exit Sub
            If NurAnzeigen Then Exit Sub

            If iBSEbene < 2 Then
                If CType(uneIDENT.Value, Long) > 0 Then
                    iBSEbene = 2
                    Ebene()
                Else
                    ' Clearing the text raises ValueChanged again, and that second pass takes the
                    ' same route until the field is empty.
                    utePLZ_STR.Text = ""
                End If
            End If
            If iBSEbene = 2 Then
                Adresse2SDS = True
            End If
            uteORT.Text = ""
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub
#End Region

#Region "utePLZ_PF"

    ''' <summary>
    ''' Same lookup as for the street postcode, but for the PO box postcode and town. EinMitPF is
    ''' set so the dialog searches including PO box postcodes.
    ''' </summary>
    Private Sub utePLZ_PF_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles utePLZ_PF.Validated
        Dim objSuche As GLPLZSuchen = Nothing
        Try
            If iBSEbene = 99 Then Exit Sub

            If utePLZ_PF.Text.Trim <> "" AndAlso uteORT_PF.Text.Trim = "" Then
                objSuche = New GLPLZSuchen
                objSuche.EinSuchArt = "SUCHEN"
                objSuche.EinLKZ = ucboLKZ.Value
                objSuche.EinPLZ = utePLZ_PF.Text.TrimEnd
                objSuche.EinMitPF = True
                If objSuche.ShowDialog() = DialogResult.OK AndAlso objSuche.RueckdrGLPLZ IsNot Nothing Then
                    With objSuche.RueckdrGLPLZ
                        ' The postcode is set before the town because utePLZ_PF_ValueChanged
                        ' empties uteORT_PF.
                        utePLZ_PF.Text = .Item("PLZ").ToString.TrimEnd
                        uteORT_PF.Text = .Item("NAME").ToString.TrimEnd
                    End With
                End If
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If objSuche IsNot Nothing Then
                objSuche.Close()
                objSuche.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the street postcode handler for the PO box fields: it switches to level 2 or undoes
    ''' the edit, marks Adresse2SDS, and empties the PO box town.
    ''' </summary>
    Private Sub utePLZ_PF_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles utePLZ_PF.ValueChanged
        Try
            If KeineEvents OrElse dtGLADRES.Rows.Count = 0 Then Exit Sub
            If NurAnzeigen Then Exit Sub

            If iBSEbene < 2 Then
                If CType(uneIDENT.Value, Long) > 0 Then
                    iBSEbene = 2
                    Ebene()
                Else
                    utePLZ_PF.Text = ""
                End If
            End If
            If iBSEbene = 2 Then
                Adresse2SDS = True
            End If
            uteORT_PF.Text = ""
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

#End Region

#Region "EmailFelder"
    ''' <summary>
    ''' One handler serves the editor buttons of the internal, first and second email fields, and
    ''' uses the sender to tell which field was clicked. Blank or whitespace-only text is ignored;
    ''' otherwise the untrimmed text is passed to Rufe_MailTo with empty second and third arguments.
    ''' </summary>
    Private Sub EmailFelder_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteINTERN_EMAIL.EditorButtonClick, uteE_MAIL1.EditorButtonClick, uteE_MAIL2.EditorButtonClick
        Try

            Dim ueInput As CYLARIA.ENTW.iBS.iBSuTextEditor = CType(sender, CYLARIA.ENTW.iBS.iBSuTextEditor)
            If ueInput.Text.Trim <> "" Then
                GLModule.Rufe_MailTo(ueInput.Text, "", "")
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub
#End Region

#Region "InternetFelder"
    ''' <summary>
    ''' Passes the internet field's text to GLModule.Rufe_Internet, but only when it is not blank.
    ''' </summary>
    Private Sub InternetFelder_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteINTERNET.EditorButtonClick
        Try

            Dim ueInput As CYLARIA.ENTW.iBS.iBSuTextEditor = CType(sender, CYLARIA.ENTW.iBS.iBSuTextEditor)
            If ueInput.Text.Trim <> "" Then
                GLModule.Rufe_Internet(ueInput.Text)
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub
#End Region

#Region "uchkSDS_ADRESSE"
    ''' <summary>
    ''' Ticking or unticking the SDS flag counts as an address change. Without a record with a
    ''' positive IDENT, the box is reset to unchecked, which raises this handler once more.
    ''' </summary>
    Private Sub uchkSDS_ADRESSE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uchkSDS_ADRESSE.CheckedChanged
        Try
            If KeineEvents OrElse dtGLADRES.Rows.Count = 0 Then Exit Sub
            If NurAnzeigen Then Exit Sub

            If iBSEbene < 2 Then
                If CType(uneIDENT.Value, Long) > 0 Then
                    iBSEbene = 2
                    Ebene()
                Else
                    uchkSDS_ADRESSE.Checked = False
                End If
            End If
            If iBSEbene = 2 Then
                Adresse2SDS = True
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub
#End Region

#Region "ucboANREDE"
    ''' <summary>
    ''' Uses the same level-2 switch as the other fields. When there is no record, the sender is
    ''' cleared according to its editor type: numeric and text editors lose their text, date and
    ''' combo editors lose their value.
    ''' </summary>
    Private Sub ucboANREDE_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ucboANREDE.TextChanged
        Try
            If KeineEvents OrElse dtGLADRES.Rows.Count = 0 Then Exit Sub
            If NurAnzeigen Then Exit Sub

            If iBSEbene < 2 Then
                If CType(uneIDENT.Value, Long) > 0 Then
                    iBSEbene = 2
                    Ebene()
                Else
                    If TypeOf sender Is CYLARIA.ENTW.iBS.iBSuNumericEditor Then
                        Dim iBSNumericInput As CYLARIA.ENTW.iBS.iBSuNumericEditor = sender
                        CType(iBSNumericInput, UltraWinEditors.UltraWinEditorMaskedControlBase).Text = Nothing
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuTextEditor Then
                        Dim iBSTextInput As CYLARIA.ENTW.iBS.iBSuTextEditor = sender
                        CType(iBSTextInput, UltraWinEditors.TextEditorControlBase).Text = ""
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuDateTimeEditor Then
                        Dim iBSDateTimeInput As CYLARIA.ENTW.iBS.iBSuDateTimeEditor = sender
                        CType(iBSDateTimeInput, UltraWinEditors.UltraDateTimeEditor).Value = Nothing
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuCombo Then
                        Dim iBSGridInput As CYLARIA.ENTW.iBS.iBSuCombo = sender
                        CType(iBSGridInput, UltraWinGrid.UltraCombo).Value = Nothing
                    End If
                End If
            End If
            If iBSEbene = 2 Then
                Adresse2SDS = True
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

#End Region

#Region "uteUST_ID"
    ''' <summary>
    ''' Checks the VAT ID in the text field through DiesUndDas.UeberpruefeUStId, which fills the
    ''' structure passed in. The message shows either the returned name and address, or the returned
    ''' error text.
    ''' </summary>
    Private Sub uteUST_ID_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteUST_ID.EditorButtonClick
        Dim udtRetVal As New DiesUndDas.structCheckUStId
        Try
            DiesUndDas.UeberpruefeUStId(uteUST_ID.Text.Trim, udtRetVal)

            If udtRetVal.UID_Valid = True Then
                MessageBox.Show("Die Umsatzsteuerident-Nr. scheint korrekt zu sein." & vbLf & vbLf & "Name: " & udtRetVal.UID_Name & vbLf & "Adresse: " & udtRetVal.UID_Address, "Prüfen Umsatzsteuerident-Nr. (Testphase)", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Die Umsatzsteuerident-Nr. scheint falsch zu sein." & vbLf & vbLf & "Fehler: " & udtRetVal.UID_Error, "Prüfen Umsatzsteuerident-Nr. (Testphase)", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub
#End Region

#Region "Restliche Felder"
    ''' <summary>
    ''' A single handler for most of the form's editors. It switches the record to level 2 on the
    ''' first edit, or undoes the edit when there is no record.
    ''' </summary>
    Private Sub RestlicheFelder_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uteNAME1.ValueChanged,
                                                                                                     uneIDENT.ValueChanged,
                                                                                                     uteNAME2.ValueChanged,
                                                                                                     uteVNAME.ValueChanged,
                                                                                                     uteSTR.ValueChanged,
                                                                                                     uteORT.ValueChanged,
                                                                                                     utePF.ValueChanged,
                                                                                                     uteORT_PF.ValueChanged,
                                                                                                     uteFAX.ValueChanged,
                                                                                                     uteTEL.ValueChanged,
                                                                                                     uteTEL_PRIV.ValueChanged,
                                                                                                     uteTEL2.ValueChanged,
                                                                                                     uteHANDY2.ValueChanged,
                                                                                                     uteHANDY1.ValueChanged,
                                                                                                     uteINTERNET.ValueChanged,
                                                                                                     uteINTERN_EMAIL.ValueChanged,
                                                                                                     uteE_MAIL1.ValueChanged,
                                                                                                     udteGEB_DAT.ValueChanged,
                                                                                                     uosKZ_LAND.ValueChanged,
                                                                                                     uteUST_ID.ValueChanged,
                                                                                                     ucboFW_CODE.ValueChanged,
                                                                                                     utePostAnschrift.ValueChanged,
                                                                                                     uteBRIEFANREDE.ValueChanged,
                                                                                                     ucboANREDE.ValueChanged,
                                                                                                     ucboSPR.ValueChanged,
                                                                                                     ucboSTATUS.ValueChanged,
                                                                                                     uteBEMERKUNG.ValueChanged,
                                                                                                     uteNAME_KURZ.ValueChanged,
                                                                                                     uteMC.ValueChanged,
                                                                                                     uteXIBemerkung.ValueChanged,
                                                                                                     uteNAME4.ValueChanged,
                                                                                                     uteNAME3.ValueChanged,
                                                                                                     uteE_MAIL2.ValueChanged
        Try
            If KeineEvents OrElse dtGLADRES.Rows.Count = 0 Then Exit Sub
            If NurAnzeigen Then Exit Sub

            ' Without a record that has a positive IDENT, the edit is undone by clearing the
            ' sender according to its editor type. Controls of any other type are left as they
            ' are.
            If iBSEbene < 2 Then
                If CType(uneIDENT.Value, Long) > 0 Then
                    iBSEbene = 2
                    Ebene()
                Else
                    If TypeOf sender Is CYLARIA.ENTW.iBS.iBSuNumericEditor Then
                        Dim iBSNumericInput As CYLARIA.ENTW.iBS.iBSuNumericEditor = sender
                        CType(iBSNumericInput, UltraWinEditors.UltraWinEditorMaskedControlBase).Text = Nothing
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuTextEditor Then
                        Dim iBSTextInput As CYLARIA.ENTW.iBS.iBSuTextEditor = sender
                        CType(iBSTextInput, UltraWinEditors.TextEditorControlBase).Text = ""
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuDateTimeEditor Then
                        Dim iBSDateTimeInput As CYLARIA.ENTW.iBS.iBSuDateTimeEditor = sender
                        CType(iBSDateTimeInput, UltraWinEditors.UltraDateTimeEditor).Value = Nothing
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuCombo Then
                        Dim iBSGridInput As CYLARIA.ENTW.iBS.iBSuCombo = sender
                        CType(iBSGridInput, UltraWinGrid.UltraCombo).Value = Nothing
                    End If
                End If
            End If
            ' Only edits to the name, street, place, phone, fax, first email and internet fields
            ' set Adresse2SDS. Edits to fields such as the second phone number, the remark or the
            ' language move the record to level 2 without setting it.
            If iBSEbene = 2 Then
                If (sender Is uteNAME1 _
                        OrElse sender Is uteNAME2 _
                        OrElse sender Is uteNAME3 _
                        OrElse sender Is uteNAME4 _
                        OrElse sender Is uteSTR _
                        OrElse sender Is ucboLKZ _
                        OrElse sender Is utePLZ_STR _
                        OrElse sender Is uteORT _
                        OrElse sender Is utePF _
                        OrElse sender Is utePLZ_PF _
                        OrElse sender Is uteTEL _
                        OrElse sender Is uteFAX _
                        OrElse sender Is uteE_MAIL1) _
                        OrElse sender Is uteINTERNET Then

                    Adresse2SDS = True
                End If
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub
#End Region

#Region "Sondermoduserweiterung"
    ''' <summary>
    ''' When the salutation field is left at level 2, the letter salutation is filled from the
    ''' combo's BRIEFANREDE column, but only when it is still empty, so text typed by hand is kept.
    ''' </summary>
    Private Sub ucboANREDE_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ucboANREDE.Validated
        Try
            If KeineEvents OrElse dtGLADRES.Rows.Count = 0 OrElse iBSEbene <> 2 Then
                Exit Sub
            ElseIf uteBRIEFANREDE.Text.Trim = "" AndAlso ucboANREDE.ActiveRow IsNot Nothing Then
                uteBRIEFANREDE.Text = ucboANREDE.ActiveRow.Cells("BRIEFANREDE").Value.ToString
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other handlers, this one also runs with no GLADRES row loaded, as long as
    ''' iBSVariante is Neu. Changing the country then fills the dependent fields from the selected
    ''' country row.
    ''' </summary>
    Private Sub ucboLKZ_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ucboLKZ.ValueChanged
        Try
            If KeineEvents OrElse (dtGLADRES.Rows.Count = 0 AndAlso iBSVariante <> iBSEnumVariante.Neu) OrElse NurAnzeigen Then Exit Sub

            If iBSEbene < 2 Then
                ' Here any non-empty IDENT switches to level 2, where the other handlers require a
                ' value greater than 0.
                If uneIDENT.Value IsNot Nothing AndAlso uneIDENT.Value.ToString <> "" Then
                    iBSEbene = 2
                    Ebene()
                Else
                    ucboLKZ.Value = Nothing
                End If
            End If
            If iBSEbene = 2 Then
                Adresse2SDS = True
            End If

            ' The country code is taken only when the row's KZ_LAND is greater than 0. A value of
            ' 0 or below clears uosKZ_LAND.
            If ucboLKZ.ActiveRow IsNot Nothing AndAlso CType(ucboLKZ.ActiveRow.Cells("KZ_LAND").Value, Integer) > 0 Then
                uosKZ_LAND.Value = CType(ucboLKZ.ActiveRow.Cells("KZ_LAND").Value, Integer)
            Else
                uosKZ_LAND.Value = Nothing
            End If

            ' A blank FW_CODE clears the currency combo. Otherwise the code is converted to
            ' Integer before it is assigned.
            If ucboLKZ.ActiveRow IsNot Nothing AndAlso iBSStr(ucboLKZ.ActiveRow.Cells("FW_CODE").Value).Trim <> "" Then
                ucboFW_CODE.Value = CType(ucboLKZ.ActiveRow.Cells("FW_CODE").Value, Integer)
            Else
                ucboFW_CODE.Value = Nothing
            End If

            ' The language is assigned as a string, and a blank SPR clears ucboSPR.
            If ucboLKZ.ActiveRow IsNot Nothing AndAlso iBSStr(ucboLKZ.ActiveRow.Cells("SPR").Value).Trim <> "" Then
                ucboSPR.Value = CType(ucboLKZ.ActiveRow.Cells("SPR").Value.ToString, String)
            Else
                ucboSPR.Value = Nothing
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

#End Region

End Class
