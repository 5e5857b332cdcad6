' Copies the address form's data into in-memory DataTables and saves it through ODBC data adapters
' that all run on the shared transaction transPGM. The main address row comes from the form
' controls, while bank accounts and values come from helper tables whose DATAROW column links each
' line to its stored row. Each writer works in two phases. First it fills or edits the DataRows,
' and any error there goes to Fehlermeldung. Then it logs the pending rows with
' VerwalteGLTABCHANGE.SchreibeGLTABCHANGE and calls the adapter's Update, and errors there are
' shown in a MessageBox. SchreibeSDS also passes the address to SDSModule when Adresse2SDS is set.
Imports System.Data.Odbc
Imports combit.ListLabel27
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The mode in iBSVariante chooses the path. In insert mode the table is cleared and gets one
    ''' new row with a fresh number. In change mode the first row, which must already be loaded, is
    ''' edited. Any other mode returns False and touches nothing.
    ''' </summary>
    Private Function SchreibeGLADRES(ByVal ue_IDENT As Long) As Boolean
        '******************************************************************************************************************
        '   Legt einen Satz in der GLADRES an oder ändert ihn
        '   Parameter:  ue_IDENT
        '   Rückgabewert:   True bei Erfolg - bei Fehler wird eine FEHLER-Meldung ausgegeben
        '******************************************************************************************************************
        Dim dr As System.Data.DataRow = Nothing
        Dim bStatus As Boolean
        Dim lNewIDENT As Long

        Try

            If iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.einfuegen Then

                ' A result of 0 is treated as failure, and the method stops before any row is
                ' built.
                lNewIDENT = telleRioAdressen.NextIDENT
                If lNewIDENT = 0 Then
                    MessageBox.Show("Die höchste Adress-Nr. kann nicht ermittelt werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                ' Eintrag hinzufügen
                daGLADRES.InsertCommand.Transaction = transPGM

                ' Clearing the table leaves the new row as its only row, so Update issues a single
                ' insert.
                dtGLADRES.Rows.Clear()
                dr = dtGLADRES.NewRow
                ' The new number appears in the form before saving; SchreibeSDS later reads the
                ' address number from this control.
                uneIDENT.Value = lNewIDENT
                dr("IDENT") = lNewIDENT
                ' Only new rows get this U_VERSION value; in change mode the stored value stays as
                ' loaded.
                dr("U_VERSION") = "!"

                dtGLADRES.Rows.Add(dr)

            ElseIf iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.aendern Then

                ' Eintrag ändern
                daGLADRES.UpdateCommand.Transaction = transPGM

                ' If no row was loaded, this throws, the catch below reports it, and the method
                ' returns False.
                dr = dtGLADRES.Rows(0)

            Else
                Return False
            End If

            '======================================================================
            ' Feldzuweisung

            ' ANREDE
            dr("ANREDE") = iBSStr(ucboANREDE.Text).TrimEnd

            ' NAME1
            dr("NAME1") = uteNAME1.Text.TrimEnd

            ' NAME2
            dr("NAME2") = uteNAME2.Text.TrimEnd

            ' NAME3
            dr("NAME3") = uteNAME3.Text.TrimEnd

            ' NAME4
            dr("NAME4") = uteNAME4.Text.TrimEnd

            ' VNAME
            dr("VNAME") = uteVNAME.Text.TrimEnd

            ' STR
            dr("STR") = uteSTR.Text.TrimEnd

            ' LKZ
            If Not Me.ucboLKZ.ActiveRow Is Nothing AndAlso Not Me.ucboLKZ.ActiveRow.Cells("LKZ").Value Is Nothing Then
                ' The code comes from the LKZ cell of the combo's active row rather than from its
                ' displayed text. With no active row, or a null cell, the column becomes DBNull.
                dr("LKZ") = Me.ucboLKZ.ActiveRow.Cells("LKZ").Value.ToString
            Else
                dr("LKZ") = System.DBNull.Value
            End If

            ' PLZ_STR
            dr("PLZ_STR") = utePLZ_STR.Text.TrimEnd

            ' ORT
            dr("ORT") = uteORT.Text.TrimEnd

            ' PF
            dr("PF") = utePF.Text.TrimEnd

            ' PLZ_PF
            dr("PLZ_PF") = utePLZ_PF.Text.TrimEnd

            ' ORT_PF
            dr("ORT_PF") = uteORT_PF.Text.TrimEnd

            ' STATUS
            If Not Me.ucboSTATUS.ActiveRow Is Nothing AndAlso Not Me.ucboSTATUS.ActiveRow.Cells("STATUS").Value Is Nothing Then
                dr("STATUS") = Me.ucboSTATUS.ActiveRow.Cells("STATUS").Value.ToString
            Else
                ' With no active STATUS row, the address is saved with status "A".
                dr("STATUS") = "A"
            End If

            ' TEL
            dr("TEL") = uteTEL.Text.TrimEnd

            ' FAX
            dr("FAX") = uteFAX.Text.TrimEnd

            'TEL_PRIV
            dr("TEL_PRIV") = uteTEL_PRIV.Text.TrimEnd

            'TEL2
            dr("TEL2") = uteTEL2.Text.TrimEnd

            'HANDY1
            dr("HANDY1") = uteHANDY1.Text.TrimEnd

            'HANDY2
            dr("HANDY2") = uteHANDY2.Text.TrimEnd

            'E_MAIL1
            dr("E_MAIL1") = uteE_MAIL1.Text.TrimEnd

            ' E_MAIL2
            dr("E_MAIL2") = uteE_MAIL2.Text.TrimEnd

            ' INTERN_EMAIL
            dr("INTERN_EMAIL") = uteINTERN_EMAIL.Text.TrimEnd

            ' INTERNET
            dr("INTERNET") = uteINTERNET.Text.TrimEnd

            ' SDS-Adresse
            If uchkSDS_ADRESSE.Checked Then
                ' When checked, LOCK_ID gets this fixed value and API_AEND is cleared. When
                ' unchecked, only LOCK_ID is set to 0 and API_AEND keeps its value.
                dr("LOCK_ID") = 836883
                dr("API_AEND") = System.DBNull.Value
            Else
                dr("LOCK_ID") = 0
            End If

            ' UST_ID
            dr("UST_ID") = uteUST_ID.Text.TrimEnd

            ' KZ_LAND
            If Not Me.uosKZ_LAND.Value Is Nothing Then
                ' CInt throws on a non-numeric value; that is caught below and the save is
                ' cancelled with False.
                dr("KZ_LAND") = CInt(Me.uosKZ_LAND.Value)
            Else
                dr("KZ_LAND") = System.DBNull.Value
            End If

            ' FW_CODE
            If Not Me.ucboFW_CODE.Value Is Nothing Then
                dr("FW_CODE") = CInt(Me.ucboFW_CODE.Value)
            Else
                dr("FW_CODE") = System.DBNull.Value
            End If

            ' SPR
            If Not Me.ucboSPR.Value Is Nothing Then
                ' The language is stored as text, unlike KZ_LAND and FW_CODE, which are stored as
                ' integers.
                dr("SPR") = Me.ucboSPR.Value.ToString
            Else
                dr("SPR") = System.DBNull.Value
            End If

            ' BRIEFANREDE
            dr("BRIEFANREDE") = uteBRIEFANREDE.Text.TrimEnd

            ' MC
            dr("MC") = uteMC.Text.TrimEnd

            ' NAME_KURZ
            dr("NAME_KURZ") = uteNAME_KURZ.Text.TrimEnd

            ' GEB_DAT
            UDTE2DBDate(dr, "GEB_DAT", udteGEB_DAT, True, System.DateTime.MinValue)

            ' BRANCHE
            ' Einträge in der Datarow aktualisieren
            dr("BRANCHE") = "|"
            ' BRANCHE becomes a pipe-delimited list of the checked branch numbers, each padded to
            ' three digits. For example, ticking 5 and 12 gives "|005|012|".
            For Each dtr As System.Data.DataRow In dtBranche.Rows
                If iBSBool(dtr("XAW")) Then
                    dr("BRANCHE") = iBSStr(dr("BRANCHE")) & iBSInt(dtr("BRANCHE_NR")).ToString("000") & "|"
                End If
            Next
            ' If nothing is ticked, only the leading "|" is left, and the column is stored as
            ' DBNull instead.
            If iBSStr(dr("BRANCHE")) = "|" Then dr("BRANCHE") = System.DBNull.Value

            ' TAETIG
            ' Einträge in der Datarow aktualisieren
            dr("TAETIG") = "|"
            ' TAETIG uses the same format: checked entries 7 and 120 give "|007|120|", and no
            ' selection gives DBNull.
            For Each dtr As System.Data.DataRow In dtTaetig.Rows
                If iBSBool(dtr("XAW")) Then
                    dr("TAETIG") = iBSStr(dr("TAETIG")) & iBSInt(dtr("TAETIG_NR")).ToString("000") & "|"
                End If
            Next
            If iBSStr(dr("TAETIG")) = "|" Then dr("TAETIG") = System.DBNull.Value

            '======================================================================

            ' Anlageinformationen
            If iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.einfuegen Then
                ' New rows record the creator and the changer. Changed rows only update the
                ' changer fields, so USER_ANL and DAT_ANL keep their values. ZeitMarke is called
                ' once per column.
                dr("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                dr("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                dr("DAT_ANL") = ZeitMarke()
                dr("DAT_AEND") = ZeitMarke()
            ElseIf iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.aendern Then
                dr("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                dr("DAT_AEND") = ZeitMarke()
            End If


        Catch ex As Exception
            ' Errors while mapping fields are reported through Fehlermeldung with the current
            ' stack trace, and nothing is sent to the database.
            Dim myStackTrace As New StackTrace()
            Dim MyEx As Exception = ex
            Dim dummy As Boolean = False
            Dim Sinn As String = ""
            Dim fehler As New Fehlermeldung(myStackTrace, MyEx, dummy, Sinn)
            Return False
        End Try

        bStatus = True

        Try

            ' Einstellungen in den Warenkorb übernehmen
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLADRES", dr, transPGM)

            ' The change log gets the row while it is still pending. Update then sends an insert
            ' or an update, depending on the row state.
            daGLADRES.Update(dtGLADRES)

            Return True

        Catch oex As OdbcException
            ' Only the first error in the collection is checked. Native code 1 is reported as an
            ' existing record, and any other error is shown with the driver's message.
            If oex.Errors(0).NativeError = 1 Then
                MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                Return False
            Else
                MessageBox.Show("Fehler beim Speichern des Satzes [" & oex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Each line of dtHIBANKVERB either links, through DATAROW, to an existing dtGLBANKVERB row,
    ''' which is then edited in place, or holds DBNull and becomes a new row for ue_IDENT. Both
    ''' paths apply the same trimming and default rules.
    ''' </summary>
    Private Function SchreibeGLBANKVERB(ByVal ue_IDENT As Long) As Boolean
        '******************************************************************************************************************
        '   Schreibt die Bankverbindungen
        '   Parameter:  ue_IDENT
        '   Rückgabewert:   True bei Erfolg - bei Fehler wird eine FEHLER-Meldung ausgegeben
        '******************************************************************************************************************
        Dim lastBENR As Integer = 0
        Dim bStatus As Boolean

        Try

            ' letzte belegte Element-Nr. finden
            If dtGLBANKVERB.Rows.Count > 0 Then
                ' Numbering continues from the LFDNR of the last loaded row, which is taken as the
                ' highest. With stored rows 1, 2 and 3, two new grid lines get 4 and 5. An empty
                ' table starts at 1.
                lastBENR = CInt(dtGLBANKVERB.Rows(dtGLBANKVERB.Rows.Count - 1)("LFDNR"))
            End If

            ' Bankverbindung einfügen
            daGLBANKVERB.InsertCommand.Transaction = transPGM
            ' Both insert and update commands must join transPGM so the bank rows are saved in the
            ' same transaction as the address.
            daGLBANKVERB.UpdateCommand.Transaction = transPGM

            '--------------------------------------------------------------------------
            For Each dti As System.Data.DataRow In dtHIBANKVERB.Rows
                If dti("DATAROW") Is System.DBNull.Value Then
                    'Eintrag hinzufügen
                    '--------------------------------------------------------------------------
                    Dim dtr As System.Data.DataRow = dtGLBANKVERB.NewRow
                    dtr("IDENT") = ue_IDENT
                    lastBENR = lastBENR + 1
                    dtr("LFDNR") = lastBENR
                    ' Mid keeps at most the first 50 characters, so a 60-character description is
                    ' cut to 50.
                    dtr("BEZ") = Mid(iBSStr(dti("BEZ")).TrimEnd(), 1, 50)
                    dtr("BLZ") = dti("BLZ").ToString.TrimEnd
                    If Not dti("BLZ_LFDNR").ToString.TrimEnd = "" Then
                        dtr("BLZ_LFDNR") = dti("BLZ_LFDNR").ToString.TrimEnd
                    Else
                        ' An empty or blank BLZ_LFDNR is stored as "000000".
                        dtr("BLZ_LFDNR") = "000000"
                    End If
                    dtr("KONTO") = dti("KONTO").ToString.TrimEnd
                    dtr("IBAN") = dti("IBAN").ToString.TrimEnd
                    dtr("BIC") = dti("BIC").ToString.TrimEnd
                    ' For new rows a blank recipient name is not assigned, so the column keeps the
                    ' new row's default.
                    If Not iBSStr(dti("EMPFAENGER_NAME1")).TrimEnd = "" Then
                        dtr("EMPFAENGER_NAME1") = dti("EMPFAENGER_NAME1").ToString.TrimEnd
                    End If
                    dtGLBANKVERB.Rows.Add(dtr)
                Else
                    'Eintrag ändern
                    '--------------------------------------------------------------------------
                    Dim dtr As System.Data.DataRow = CType(dti("DATAROW"), System.Data.DataRow)
                    dtr("BEZ") = Mid(iBSStr(dti("BEZ")).TrimEnd(), 1, 50)
                    dtr("BLZ") = dti("BLZ").ToString.TrimEnd
                    If Not dti("BLZ_LFDNR").ToString.TrimEnd = "" Then
                        dtr("BLZ_LFDNR") = dti("BLZ_LFDNR").ToString.TrimEnd
                    Else
                        dtr("BLZ_LFDNR") = "000000"
                    End If
                    dtr("KONTO") = dti("KONTO").ToString.TrimEnd
                    dtr("IBAN") = dti("IBAN").ToString.TrimEnd
                    dtr("BIC") = dti("BIC").ToString.TrimEnd
                    If Not iBSStr(dti("EMPFAENGER_NAME1")).TrimEnd = "" Then
                        dtr("EMPFAENGER_NAME1") = dti("EMPFAENGER_NAME1").ToString.TrimEnd
                    Else
                        ' Unlike the insert path, a blank name on an existing account is actively
                        ' cleared, so removing it in the grid clears it in the database.
                        dtr("EMPFAENGER_NAME1") = System.DBNull.Value
                    End If
                End If
            Next

        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim MyEx As Exception = ex
            Dim dummy As Boolean = False
            Dim Sinn As String = ""
            Dim fehler As New Fehlermeldung(myStackTrace, MyEx, dummy, Sinn)
            Return False
        End Try

        bStatus = True

        Try
            ' Einstellungen in den Warenkorb übernehmen
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLBANKVERB", dtGLBANKVERB, transPGM)
            daGLBANKVERB.Update(dtGLBANKVERB)

            Return True

        Catch oex As OdbcException
            If oex.Errors(0).NativeError = 1 Then
                MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                Return False
            Else
                MessageBox.Show("Fehler beim Speichern des Satzes [" & oex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' At most one "ALLG" remark row is expected. With no row and blank text, it returns True
    ''' without any database work. A row is added when text exists, and an existing row is changed
    ''' or deleted. With more than one loaded row, it returns True without saving anything.
    ''' </summary>
    Private Function SchreibeXIBEMERKUNG(ByVal ue_IDENT As Long) As Boolean
        '******************************************************************************************************************
        '   Schreibt die Allgemeine Bemerkung
        '   Parameter:  ue_IDENT
        '   Rückgabewert:   True bei Erfolg - bei Fehler wird eine FEHLER-Meldung ausgegeben
        '******************************************************************************************************************
        Dim dr As System.Data.DataRow = Nothing
        Dim bStatus As Boolean

        Try

            ' Einträge löschen
            daXIBEMERKUNG.DeleteCommand.Transaction = transPGM

            ' Eintrag hinzufügen
            daXIBEMERKUNG.InsertCommand.Transaction = transPGM

            ' Eintrag ändern
            daXIBEMERKUNG.UpdateCommand.Transaction = transPGM

            '*****************************************************************************************
            'Allgemeine Bemerkung (XIBEMERKUNG)

            If dtXIBEMERKUNG.Rows.Count = 0 Then
                ' Neuanlage wenn der Inhalt nicht leer ist
                If Not uteXIBemerkung.Text.Trim = "" Then
                    dr = dtXIBEMERKUNG.NewRow
                    dr("IDENT") = ue_IDENT
                    dr("ART") = "ALLG"
                    ' The blank test uses Trim, but the stored text uses TrimEnd. Text of only
                    ' spaces counts as empty, and leading spaces are kept.
                    dr("BEMERKUNG") = uteXIBemerkung.Text.TrimEnd
                    dtXIBEMERKUNG.Rows.Add(dr)
                Else
                    ' keine Bemerkung vorhanden, keine Bemerkung erfassen
                    Return True
                End If
            ElseIf dtXIBEMERKUNG.Rows.Count = 1 Then
                ' With one loaded row, non-blank text updates it and blank text deletes it. That
                ' is why the delete command is also tied to transPGM above.
                dr = dtXIBEMERKUNG.Rows(0)
                'ansonsten Bemerkung löschen oder ändern
                If Not uteXIBemerkung.Text.Trim = "" Then
                    ' Bemerkung ändern
                    If Not iBSStr(dr("BEMERKUNG")) = uteXIBemerkung.Text.TrimEnd Then    'siehe Typenschild 2.0
                        ' Assigning only when the text differs keeps an unchanged row in the
                        ' Unchanged state, so Update sends no statement for it.
                        dr("BEMERKUNG") = uteXIBemerkung.Text.TrimEnd
                    End If
                Else
                    ' schon vorhandene Bemerkung leermachen, dafür Datarow löschen
                    dr.Delete()
                End If

            Else
                ' es darf hier nur eine Allgemeine Bemerkung geben
                ' in Datarow oder daxibemerkung -> Fehler
                Return True
            End If

        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim MyEx As Exception = ex
            Dim dummy As Boolean = False
            Dim Sinn As String = ""
            Dim fehler As New Fehlermeldung(myStackTrace, MyEx, dummy, Sinn)
            Return False
        End Try

        bStatus = True

        Try

            ' Einstellungen in den Warenkorb übernehmen
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "XIBEMERKUNG", dtXIBEMERKUNG, transPGM)

            ' One Update call applies whichever insert, update or delete is pending on the remark
            ' table.
            daXIBEMERKUNG.Update(dtXIBEMERKUNG)

            Return True

        Catch oex As OdbcException
            If oex.Errors(0).NativeError = 1 Then
                MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                Return False
            Else
                MessageBox.Show("Fehler beim Speichern des Satzes [" & oex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Each helper line in dtHIXIWerte is matched through DATAROW. A value of 0 means "no entry":
    ''' an unlinked line with 0 adds nothing, and a linked line with 0 deletes the stored row. Any
    ''' other value is inserted or overwritten.
    ''' </summary>
    Private Function SchreibeXIWERTE(ByVal ue_IDENT As Long) As Boolean
        '******************************************************************************************************************
        '   Schreibt die Werte (XIWERTE)
        '   Parameter:  ue_IDENT
        '   Rückgabewert:   True bei Erfolg - bei Fehler wird eine FEHLER-Meldung ausgegeben
        '******************************************************************************************************************
        Dim bStatus As Boolean
        Dim iZeile As Integer

        Try
            ' Einträge löschen
            daXIWERTE.DeleteCommand.Transaction = transPGM

            ' Eintrag hinzufügen
            daXIWERTE.InsertCommand.Transaction = transPGM

            ' Eintrag ändern
            daXIWERTE.UpdateCommand.Transaction = transPGM

            ' Lines are visited from last to first, so new XIWERTE rows are added in the reverse
            ' order of the helper table.
            For iZeile = dtHIXIWerte.Rows.Count - 1 To 0 Step -1
                Dim dtrHI As System.Data.DataRow = dtHIXIWerte.Rows(iZeile)

                If dtrHI("DATAROW") Is DBNull.Value Then
                    ' For example, a new line with WERT 2.5 adds a row with its NR, while a new
                    ' line with WERT 0 is skipped.
                    If iBSDbl(dtrHI("WERT")) <> 0.0# Then
                        ' Hinzufügen eines Datensatzes in der XIWERTE
                        '----------------------------------------------------------------------
                        Dim dtr As System.Data.DataRow = dtXIWERTE.NewRow
                        dtr("IDENT") = ue_IDENT
                        dtr("NR") = iBSInt(dtrHI("NR"))
                        dtr("WERT") = iBSDbl(dtrHI("WERT"))
                        dtXIWERTE.Rows.Add(dtr)
                    Else
                    End If
                Else
                    ' The linked row belongs to dtXIWERTE, so editing or deleting it here only
                    ' marks pending changes until Update runs.
                    Dim dtrDT As System.Data.DataRow = CType(dtrHI("DATAROW"), System.Data.DataRow)

                    If iBSDbl(dtrHI("WERT")) <> 0.0# Then

                        ' Ändern eines Datensatzes in der XIWERTE
                        '----------------------------------------------------------------------
                        dtrDT("WERT") = iBSDbl(dtrHI("WERT"))
                    Else
                        ' Löschen eines Datensatzes in der XIWERTE
                        '----------------------------------------------------------------------
                        ' zuerst muss die DataRow aus der Tabelle gefunden werden,
                        ' dann kann man sie löschen.
                        dtrDT.Delete()
                    End If
                End If
            Next

        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim MyEx As Exception = ex
            Dim dummy As Boolean = False
            Dim Sinn As String = ""
            Dim fehler As New Fehlermeldung(myStackTrace, MyEx, dummy, Sinn)
            Return False
        End Try

        bStatus = True

        Try

            ' Einstellungen in den Warenkorb übernehmen
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "XIWERTE", dtXIWERTE, transPGM)
            ' One Update call sends every pending insert, change and delete of dtXIWERTE.
            daXIWERTE.Update(dtXIWERTE)

            Return True

        Catch oex As OdbcException
            If oex.Errors(0).NativeError = 1 Then
                MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                Return False
            Else
                MessageBox.Show("Fehler beim Speichern des Satzes [" & oex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' When Adresse2SDS is not set, it returns True and does nothing. Otherwise the result comes
    ''' from SDS_SchreibeAdresse. The address number is read from uneIDENT, which already holds the
    ''' new number after an insert in SchreibeGLADRES.
    ''' </summary>
    Private Function SchreibeSDS() As Boolean
        '******************************************************************************************************************
        '   Schreibt die Adresse in den SDS
        '   Parameter:
        '   Rückgabewert:
        '******************************************************************************************************************

        Dim sds As New SDSModule

        Try
            ' Skipping counts as success, so a caller checking the result does not treat a
            ' disabled transfer as a failure.
            If Not Adresse2SDS Then Return True

            ' Text fields go over untrimmed, unlike the database mapping. The country comes from
            ' the combo's Value here, not from the active row's LKZ cell.
            Return sds.SDS_SchreibeAdresse(iBSLng(uneIDENT.Value), iBSStr(ucboANREDE.Text), uteNAME1.Text, uteNAME2.Text,
                                            uteSTR.Text, utePF.Text, iBSStr(ucboLKZ.Value),
                                            utePLZ_STR.Text, utePLZ_PF.Text, uteORT.Text,
                                            uteTEL.Text, uteFAX.Text, uteE_MAIL1.Text, uteINTERNET.Text, uteNAME3.Text)

        Catch ex As Exception
            ' Errors raised while handing over the address are reported through Fehlermeldung, and
            ' the method returns False.
            Dim myStackTrace As New StackTrace()
            Dim MyEx As Exception = ex
            Dim dummy As Boolean = False
            Dim Sinn As String = ""
            Dim fehler As New Fehlermeldung(myStackTrace, MyEx, dummy, Sinn)
            Return False
        End Try

    End Function

End Class
