' Loads one address, identified by its IDENT number, into the GLADRESSEN form. The main GLADRES
' row fills the edit controls. The postal text, classification words, remark, bank connections and
' optional XI values then go into their own tables or the helper tables behind the grids. Each
' query uses a fresh ODBC command on cnnPGMDBIBS and the matching data adapter. Event handling is
' suppressed through KeineEvents while the controls are written, and the Finally block removes the
' view row filters that the matching loops set on the shared tables.
Imports System.Data.Odbc
Imports System.Diagnostics

Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinTabControl

Imports iBSWindowsControls2

Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Vorlesen - Adresse lesen "

    ''' <summary>
    ''' Returns True when every query and control update ran, and False after any exception has been
    ''' reported. A missing address is not an error: the controls are emptied, the dependent queries
    ''' still run, and the result is True.
    ''' </summary>
    Private Function LeseGLADRES( _
                                 ByVal ue_IDENT As Long _
                                ) As Boolean

        ' Starts as Nothing so the Finally block can tell whether a command exists to dispose.
        ' Each later query disposes the previous command and creates a new one.
        Dim cmdX As OdbcCommand = Nothing
        Dim drX As DataRow = Nothing
        Dim drH As DataRow

        Dim Feld() As String
        Dim i As Integer
        Dim sSDSAdresse As String
        Dim iSDSHandle As Integer
        Dim sMException As String = ""
        Dim iLaenge As Integer

        Try
            ' Resets the bank-connection change flag, because the rows loaded below become the new
            ' unchanged state.
            Me.GLBANKVERBaendern = False

            ' Fill adds to existing rows, so every target table is emptied first. Otherwise data
            ' from the previously shown address would mix with this one or survive a failed read.
            Me.dtGLADRES.Rows.Clear()
            Me.dtGLADPOST.Rows.Clear()
            Me.dtGLADBEM.Rows.Clear()
            Me.dtGLBANKVERB.Rows.Clear()
            Me.dtHIBANKVERB.Rows.Clear()

            Me.utcPGM.Tabs("POST").Appearance.FontData.Bold = DefaultableBoolean.False
            Me.utePostAnschrift.Text = ""

            Me.dtGLADKLZW.Rows.Clear()
            ' The helper tables behind the classification, Branche and Taetig lists keep their
            ' rows and only lose their marks. The loops below set the marks again for this
            ' address.
            For Each dr As DataRow In Me.dtGruppenInhalt.Rows
                dr("IN_KLZW") = False
                dr("ANZAHL") = DBNull.Value
                dr("DATAROW") = DBNull.Value
            Next
            For Each dr As DataRow In Me.dtBranche.Rows
                dr("XAW") = False
            Next
            Me.dtBranche.AcceptChanges()
            For Each dr As DataRow In Me.dtTaetig.Rows
                dr("XAW") = False
            Next
            Me.dtTaetig.AcceptChanges()
            Me.uteFREMDKennung.Text = ""

            ' XI tables and controls are only touched when the XI extension is active, matching
            ' the conditional load near the end.
            If Me.MitXI = True Then
                Me.dtXIWERTE.Rows.Clear()
                Me.dtXIBEMERKUNG.Rows.Clear()
                For Each dr As DataRow In Me.dtHIXIWerte.Rows
                    dr("WERT") = DBNull.Value
                    dr("DATAROW") = DBNull.Value
                Next
                Me.uteXIBemerkung.Text = ""
            End If

            ' dtGLADRES -------------------------------------------- 
            cmdX = New OdbcCommand
            cmdX.Connection = Me.cnnPGMDBIBS
            ' ODBC binds the ? placeholders by position, so the parameter name given below does
            ' not affect which value is used.
            cmdX.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            cmdX.CommandType = CommandType.Text
            With cmdX.Parameters
                .Add("IDENT", OdbcType.Numeric).Value = ue_IDENT
            End With
            Me.daGLADRES.SelectCommand = cmdX
            Me.daGLADRES.Fill(Me.dtGLADRES)

            ' Controls are filled while KeineEvents is True. It is set back to False before the
            ' function returns, also after an error.
            Me.KeineEvents = True


            ' At most the first returned row is shown. With no row the Else branch clears every
            ' control instead.
            If Me.dtGLADRES.Rows.Count > 0 Then
                drX = Me.dtGLADRES.Rows(0)
                Me.uneIDENT.Value = CLng(drX("IDENT"))
                Me.ucboANREDE.Text = drX("ANREDE").ToString.TrimEnd
                Me.uteNAME1.Text = drX("NAME1").ToString.TrimEnd
                Me.uteNAME2.Text = drX("NAME2").ToString.TrimEnd
                Me.uteNAME3.Text = drX("NAME3").ToString.TrimEnd
                Me.uteNAME4.Text = drX("NAME4").ToString.TrimEnd
                Me.uteVNAME.Text = drX("VNAME").ToString.TrimEnd
                Me.uteSTR.Text = drX("STR").ToString.TrimEnd
                Me.ucboLKZ.Value = drX("LKZ").ToString.TrimEnd
                Me.utePLZ_STR.Text = drX("PLZ_STR").ToString.TrimEnd
                Me.uteORT.Text = drX("ORT").ToString.TrimEnd
                Me.utePF.Text = drX("PF").ToString.TrimEnd
                Me.utePLZ_PF.Text = drX("PLZ_PF").ToString.TrimEnd
                Me.uteORT_PF.Text = drX("ORT_PF").ToString.TrimEnd
                Me.ucboSTATUS.Value = drX("STATUS").ToString.TrimEnd
                Me.uteTEL.Text = drX("TEL").ToString.TrimEnd
                Me.uteFAX.Text = drX("FAX").ToString.TrimEnd
                Me.uteTEL_PRIV.Text = drX("TEL_PRIV").ToString.TrimEnd
                Me.uteTEL2.Text = drX("TEL2").ToString.TrimEnd
                Me.uteHANDY1.Text = drX("HANDY1").ToString.TrimEnd
                Me.uteHANDY2.Text = drX("HANDY2").ToString.TrimEnd
                Me.uteE_MAIL1.Text = drX("E_MAIL1").ToString.TrimEnd
                Me.uteE_MAIL2.Text = drX("E_MAIL2").ToString.TrimEnd
                Me.uteINTERN_EMAIL.Text = drX("INTERN_EMAIL").ToString.TrimEnd
                Me.uteINTERNET.Text = drX("INTERNET").ToString.TrimEnd

                ' A LOCK_ID equal to the value tested here ticks the SDS checkbox. It is then
                ' locked when SDSJedeAdresse is set, or when the user is not an administrator.
                ' Without that value, SDSJedeAdresse alone ticks the box and leaves its Enabled
                ' state untouched. Only when it is off is the box unticked and made editable.
                If iBSLng(drX("LOCK_ID")) = 836883 Then
                    Me.uchkSDS_ADRESSE.Checked = True
                    If iBSVariable.GLDLLVar.SDSJedeAdresse = True Then
                        Me.uchkSDS_ADRESSE.Enabled = False
                    Else
                        If iBSVariable.GLDLLVar.Administrator = False Then
                            Me.uchkSDS_ADRESSE.Enabled = False
                        End If

                    End If
                Else
                    If iBSVariable.GLDLLVar.SDSJedeAdresse = True Then
                        Me.uchkSDS_ADRESSE.Checked = True
                    Else
                        Me.uchkSDS_ADRESSE.Checked = False
                        Me.uchkSDS_ADRESSE.Enabled = True
                    End If
                End If

                Me.uteUSER_ANL.Text = iBSStr(drX("USER_ANL")).TrimEnd
                ' Dates before 01.01.1900 are treated as no date and leave the date control empty,
                ' rather than showing an old placeholder date.
                If iBSDate(drX("DAT_ANL")) >= CDate("01.01.1900") Then
                    Me.udteDAT_ANL.DateTime = iBSDate(drX("DAT_ANL"))
                Else
                    Me.udteDAT_ANL.Value = Nothing
                End If
                Me.uteUSER_AEND.Text = iBSStr(drX("USER_AEND")).TrimEnd
                If iBSDate(drX("DAT_AEND")) >= CDate("01.01.1900") Then
                    Me.udteDAT_AEND.DateTime = iBSDate(drX("DAT_AEND"))
                Else
                    Me.udteDAT_AEND.Value = Nothing
                End If
                Me.uteUST_ID.Text = drX("UST_ID").ToString.TrimEnd
                ' A DBNull field turns into an empty string through ToString, so a null KZ_LAND
                ' leaves the option set without a selection.
                If drX("KZ_LAND").ToString <> "" Then
                    Me.uosKZ_LAND.Value = iBSInt(drX("KZ_LAND"))
                Else
                    Me.uosKZ_LAND.Value = Nothing
                End If
                If iBSStr(drX("FW_CODE")).Trim <> "" Then
                    Me.ucboFW_CODE.Value = CInt(drX("FW_CODE"))
                Else
                    Me.ucboFW_CODE.Value = Nothing
                End If
                If iBSStr(drX("SPR")).Trim <> "" Then
                    Me.ucboSPR.Value = drX("SPR").ToString.TrimEnd
                Else
                    Me.ucboSPR.Value = Nothing
                End If
                Me.uteBRIEFANREDE.Text = drX("BRIEFANREDE").ToString.TrimEnd
                Me.uteMC.Text = drX("MC").ToString.TrimEnd
                Me.uteNAME_KURZ.Text = drX("NAME_KURZ").ToString.TrimEnd
                DB2UDTPDate(drX, "GEB_DAT", Me.udteGEB_DAT)
                ' BRANCHE holds numbers separated by "|". For "3|12" the value 12 filters
                ' dtBranche on BRANCHE_NR=12. If a row exists, it is marked through XAW. If none
                ' exists, a row is added with True, 12 and the text "012", so codes missing from
                ' the list still appear. Entries not above zero are skipped.
                Feld = iBSStr(drX("BRANCHE")).Split(CChar("|"))
                For i = 0 To Feld.Length - 1
                    If iBSInt(Feld(i)) > 0 Then
                        Me.dtBranche.DefaultView.RowFilter = "BRANCHE_NR=" & iBSInt(Feld(i))
                        If Me.dtBranche.DefaultView.Count = 0 Then
                            Me.dtBranche.Rows.Add(True, iBSInt(Feld(i)), iBSInt(Feld(i)).ToString("000"))
                        Else
                            Me.dtBranche.DefaultView(0)("XAW") = True
                        End If
                    End If
                Next
                ' Same handling as Branche, applied to the TAETIG field and the dtTaetig list
                ' keyed by TAETIG_NR.
                Feld = iBSStr(drX("TAETIG")).Split(CChar("|"))
                For i = 0 To Feld.Length - 1
                    If iBSInt(Feld(i)) > 0 Then
                        Me.dtTaetig.DefaultView.RowFilter = "TAETIG_NR=" & iBSInt(Feld(i))
                        If Me.dtTaetig.DefaultView.Count = 0 Then
                            Me.dtTaetig.Rows.Add(True, iBSInt(Feld(i)), iBSInt(Feld(i)).ToString("000"))
                        Else
                            Me.dtTaetig.DefaultView(0)("XAW") = True
                        End If
                    End If
                Next


                ' The external lookup is used only from SDSBuild 20121024 on and with SDSAdresse
                ' "JA". Otherwise FREMDKennung is taken from ID_DATENGUT for KundenKuerzel "VELRENIX"
                ' only and stays empty, as cleared above, for everyone else.
                If iBSVariable.GLDLLVar.SDSBuild >= 20121024 AndAlso iBSVariable.GLDLLVar.SDSAdresse = "JA" Then
                    ' The lookup receives a 31-character buffer of spaces. Whatever comes back is
                    ' cut at its last meaningful character below.
                    sSDSAdresse = New String(" "c, 31)
                    iSDSHandle = iBSVariable.GLDLLVar.SDSHandle
                    SDSModule.TELLERIO_SDSGetAdressConnection(iSDSHandle, iBSStr(Me.uneIDENT.Value), sSDSAdresse)

                    iLaenge = sSDSAdresse.Length

                    ' Scans from the end, using the 1-based Mid$, for the last character that is
                    ' neither blank nor a null character, and keeps everything up to it. For
                    ' "AB12" followed by 27 spaces, the scan stops at i=4 and shows "AB12". If
                    ' every position is blank, i reaches 0 and the field is emptied.
                    For i = iLaenge To 0 Step -1
                        If i = 0 Then
                            Me.uteFREMDKennung.Text = ""
                        Else
                            If Mid$(sSDSAdresse, i, 1).Trim <> "" AndAlso _
                               Mid$(sSDSAdresse, i, 1) <> "" & vbNullChar Then
                                Me.uteFREMDKennung.Text = Mid$(sSDSAdresse, 1, i)
                                Exit For
                            End If
                        End If
                    Next
                Else
                    ' Outside the external lookup, only this customer code copies ID_DATENGUT into
                    ' the field.
                    If iBSVariable.GLDLLVar.KundenKuerzel = "VELRENIX" Then
                        Me.uteFREMDKennung.Text = iBSStr(drX("ID_DATENGUT")).TrimEnd
                    End If
                End If

            Else
                Me.uneIDENT.Value = Nothing
                Me.ucboANREDE.Value = Nothing
                Me.uteNAME1.Text = ""
                Me.uteNAME2.Text = ""
                Me.uteNAME3.Text = ""
                Me.uteNAME4.Text = ""
                Me.uteVNAME.Text = ""
                Me.uteSTR.Text = ""
                Me.ucboLKZ.Value = Nothing
                Me.utePLZ_STR.Text = ""
                Me.uteORT.Text = ""
                Me.utePF.Text = ""
                Me.utePLZ_PF.Text = ""
                Me.uteORT_PF.Text = ""
                Me.ucboSTATUS.Value = Nothing
                Me.uchkSDS_ADRESSE.Checked = False
                ' When SDSJedeAdresse is set, the checkbox keeps whatever Enabled state the
                ' previous address left.
                If iBSVariable.GLDLLVar.SDSJedeAdresse = False Then
                    Me.uchkSDS_ADRESSE.Enabled = True
                End If

                Me.uteTEL.Text = ""
                Me.uteFAX.Text = ""
                Me.uteTEL_PRIV.Text = ""
                Me.uteTEL2.Text = ""
                Me.uteHANDY1.Text = ""
                Me.uteHANDY2.Text = ""
                Me.uteE_MAIL1.Text = ""
                Me.uteE_MAIL2.Text = ""
                Me.uteINTERN_EMAIL.Text = ""
                Me.uteINTERNET.Text = ""
                Me.uteUSER_ANL.Text = ""
                Me.udteDAT_ANL.Value = Nothing
                Me.uteUSER_AEND.Text = ""
                Me.udteDAT_AEND.Value = Nothing
                Me.uteUST_ID.Text = ""
                Me.uosKZ_LAND.Value = Nothing
                Me.ucboFW_CODE.Value = Nothing
                Me.ucboSPR.Value = Nothing
                Me.uteBRIEFANREDE.Text = ""
                Me.uteMC.Text = ""
                Me.uteNAME_KURZ.Text = ""
                Me.udteGEB_DAT.Value = Nothing
                ' The XI helper values are cleared here a second time, and AcceptChanges marks the
                ' reset rows as unchanged.
                If Me.MitXI = True Then
                    For Each dr As DataRow In Me.dtHIXIWerte.Rows
                        dr("WERT") = DBNull.Value
                        dr("DATAROW") = DBNull.Value
                    Next
                    Me.dtHIXIWerte.AcceptChanges()
                    Me.uteXIBemerkung.Text = ""
                End If


            End If


            cmdX.Dispose()
            cmdX = New OdbcCommand
            cmdX.Connection = Me.cnnPGMDBIBS
            ' Only the general postal text is read: company 0, procedure '**' and user 'GLUSER',
            ' with lines in ZL order.
            cmdX.CommandText = "SELECT * FROM GLADPOST WHERE FIRMA = 0 " & _
                               "  AND VERFAHREN = '**' " & _
                               "  AND BENUTZER = 'GLUSER' " & _
                               "  AND IDENT = ? ORDER BY ZL ASC"
            cmdX.CommandType = CommandType.Text
            With cmdX.Parameters
                .Add("IDENT", OdbcType.Numeric).Value = ue_IDENT
            End With
            Me.daGLADPOST.SelectCommand = cmdX
            Me.daGLADPOST.Fill(Me.dtGLADPOST)

            For Each drH In Me.dtGLADPOST.Rows
                ' Each line is trimmed at the end and followed by a newline. Rows "A" and "B"
                ' therefore give "A", newline, "B", newline.
                Me.utePostAnschrift.Text = Me.utePostAnschrift.Text & drH("TEXT").ToString.TrimEnd & vbNewLine
            Next
            ' The POST tab is shown in bold only when the postal text has visible content. Its
            ' bold state was reset at the start.
            If Me.utePostAnschrift.Text.Trim <> "" Then
                Me.utcPGM.Tabs("POST").Appearance.FontData.Bold = DefaultableBoolean.True
            End If

            cmdX.Dispose()
            cmdX = New OdbcCommand
            cmdX.Connection = Me.cnnPGMDBIBS
            cmdX.CommandText = "SELECT * FROM GLADKLZW WHERE IDENT = ?"
            cmdX.CommandType = CommandType.Text
            With cmdX.Parameters
                .Add("IDENT", OdbcType.Numeric).Value = ue_IDENT
            End With
            Me.daGLADKLZW.SelectCommand = cmdX
            Me.daGLADKLZW.Fill(Me.dtGLADKLZW)
            Dim drKL_ZW As DataRow
            For Each drKL_ZW In Me.dtGLADKLZW.Rows
                ' dtGruppenInhalt füllen
                Me.dtGruppenInhalt.DefaultView.RowFilter = "GRUPPEN_NR=" & CInt(drKL_ZW("NR_GLADTEXT")) & " AND INHALT_NR=" & CInt(drKL_ZW("NR_GLADKLW"))
                ' Only a single match is marked. With no match or several matches, the stored row
                ' is not linked to any helper row.
                If Me.dtGruppenInhalt.DefaultView.Count = 0 Then
                    ' Gruppe/Klassifizierungswort ist nicht vorhanden

                ElseIf Me.dtGruppenInhalt.DefaultView.Count = 1 Then
                    ' Gruppe/Klassifizierungswort ist insgesamt einmal eingetragen (Datenbank ist OK)
                    Me.dtGruppenInhalt.DefaultView(0)("IN_KLZW") = True
                    ' ANZAHL is copied only when it is positive, so zero or null leaves the DBNull
                    ' set during the reset.
                    If iBSInt(drKL_ZW("ANZAHL")) > 0 Then
                        Me.dtGruppenInhalt.DefaultView(0)("ANZAHL") = iBSInt(drKL_ZW("ANZAHL"))
                    End If
                    ' Keeps a reference to the database row on the helper row, so it can be
                    ' reached later from the grid.
                    Me.dtGruppenInhalt.DefaultView(0)("DATAROW") = drKL_ZW

                End If
            Next
            ' Farbe/Schriftart für die KL-Zeichen
            Me.ugGruppen.Rows.CollapseAll(False)
            Dim loRow As UltraGridRow


            ' For each group row, the bold font and the MIT_ZUORDNUNG cell are reset, then set
            ' again as soon as one child row carries IN_KLZW. Update commits each cell change to
            ' the bound row.
            For Each loRow In Me.ugGruppen.Rows
                loRow.Appearance.FontData.Bold = DefaultableBoolean.False
                loRow.Cells("MIT_ZUORDNUNG").Value = False
                loRow.Update()
                For Each loInhalt As UltraGridRow In loRow.ChildBands(0).Rows
                    If iBSBool(loInhalt.Cells("IN_KLZW").Value) = True Then
                        loRow.Appearance.FontData.Bold = DefaultableBoolean.True
                        loRow.Cells("MIT_ZUORDNUNG").Value = True
                        loRow.Update()
                        ' Groups with assigned words are expanded only when the program setting
                        ' GruppenOeffnen asks for it. All groups were collapsed beforehand.
                        If Me.m_PrgEinst.GruppenOeffnen = True Then
                            loRow.Expanded = True
                        End If
                        Exit For
                    End If
                Next
            Next
            ' Re-applies the sort on both bands, because the MIT_ZUORDNUNG and IN_KLZW values
            ' changed after the rows were bound.
            Me.ugGruppen.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)
            Me.ugGruppen.DisplayLayout.Bands(1).SortedColumns.RefreshSort(False)
            Me.ugGruppen.Refresh()


            cmdX.Dispose()
            cmdX = New OdbcCommand
            cmdX.Connection = Me.cnnPGMDBIBS
            cmdX.CommandText = "SELECT * FROM GLADBEM WHERE IDENT = ? " & _
                               "  AND VERFAHREN = '**' " & _
                               "  AND BENUTZER = 'GLUSER'"
            cmdX.CommandType = CommandType.Text
            With cmdX.Parameters
                .Add("IDENT", OdbcType.Numeric).Value = ue_IDENT
            End With
            Me.daGLADBEM.SelectCommand = cmdX
            Me.daGLADBEM.Fill(Me.dtGLADBEM)
            ' The remark is shown only when exactly one remark row exists. Zero or several rows
            ' leave the field empty.
            If Me.dtGLADBEM.Rows.Count = 1 Then
                Me.uteBEMERKUNG.Text = Me.dtGLADBEM.Rows(0)("DATEN").ToString
            Else
                Me.uteBEMERKUNG.Text = ""
            End If

            ' GLBANKVERB
            If Me.MitGLBANKVERB = True Then
                cmdX.Dispose()
                cmdX = New OdbcCommand
                cmdX.Connection = Me.cnnPGMDBIBS
                cmdX.CommandText = "SELECT * FROM GLBANKVERB WHERE IDENT = ? ORDER BY LFDNR ASC"
                cmdX.CommandType = CommandType.Text
                With cmdX.Parameters
                    .Add("IDENT", OdbcType.Numeric).Value = ue_IDENT
                End With
                Me.daGLBANKVERB.SelectCommand = cmdX
                Me.daGLBANKVERB.Fill(Me.dtGLBANKVERB)

                Dim drBV As DataRow
                Dim drBANKDB As DataRow
                Dim drHIBANKVERB As DataRow
                ' Each stored bank connection becomes a display row in dtHIBANKVERB. DATAROW keeps
                ' the source row for later access.
                For Each drBV In Me.dtGLBANKVERB.Rows
                    drHIBANKVERB = Me.dtHIBANKVERB.NewRow
                    drHIBANKVERB("LFDNR") = CInt(drBV("LFDNR"))
                    drHIBANKVERB("BEZ") = drBV("BEZ").ToString
                    drHIBANKVERB("BLZ") = drBV("BLZ").ToString
                    drHIBANKVERB("BLZ_LFDNR") = drBV("BLZ_LFDNR").ToString
                    ' T_BLZ combines the short bank name and city from the bank lookup. If the
                    ' lookup returns Nothing, the column stays unset.
                    drBANKDB = Me.LeseGLBANKDB(drBV("BLZ").ToString, drBV("BLZ_LFDNR").ToString)
                    If Not drBANKDB Is Nothing Then
                        drHIBANKVERB("T_BLZ") = drBANKDB("VKBEZ").ToString.TrimEnd & " " & drBANKDB("ORT").ToString.TrimEnd
                    End If
                    drHIBANKVERB("KONTO") = drBV("KONTO").ToString
                    drHIBANKVERB("IBAN") = drBV("IBAN").ToString
                    drHIBANKVERB("BIC") = drBV("BIC").ToString
                    drHIBANKVERB("EMPFAENGER_NAME1") = drBV("EMPFAENGER_NAME1").ToString
                    drHIBANKVERB("DATAROW") = drBV
                    Me.dtHIBANKVERB.Rows.Add(drHIBANKVERB)
                Next
            End If

            If Me.MitXI = True Then
                cmdX.Dispose()
                cmdX = New OdbcCommand
                cmdX.Connection = Me.cnnPGMDBIBS
                cmdX.CommandText = "SELECT * FROM XIWERTE WHERE IDENT = ? " & _
                                   "ORDER BY NR ASC"
                cmdX.CommandType = CommandType.Text
                With cmdX.Parameters
                    .Add("IDENT", OdbcType.Numeric).Value = ue_IDENT
                End With
                Me.daXIWERTE.SelectCommand = cmdX
                Me.daXIWERTE.Fill(Me.dtXIWERTE)
                ' drX is reused as the loop variable here, so it no longer refers to the address
                ' row after this point.
                For Each drX In Me.dtXIWERTE.Rows
                    ' A stored XI value is placed only when exactly one helper row has the same
                    ' NR. Values whose number is not in the helper list are not shown.
                    Me.dtHIXIWerte.DefaultView.RowFilter = "NR=" & iBSInt(drX("NR"))
                    If Me.dtHIXIWerte.DefaultView.Count = 1 Then
                        Me.dtHIXIWerte.DefaultView(0)("WERT") = iBSDbl(drX("WERT"))
                        Me.dtHIXIWerte.DefaultView(0)("DATAROW") = drX
                    End If
                Next
                Me.ugXIWerte.Refresh()

                cmdX.Dispose()
                cmdX = New OdbcCommand
                cmdX.Connection = Me.cnnPGMDBIBS
                cmdX.CommandText = "SELECT * FROM XIBEMERKUNG WHERE IDENT = ? " & _
                                   "  AND ART = 'ALLG'"
                cmdX.CommandType = CommandType.Text
                With cmdX.Parameters
                    .Add("IDENT", OdbcType.Numeric).Value = ue_IDENT
                End With
                Me.daXIBEMERKUNG.SelectCommand = cmdX
                Me.daXIBEMERKUNG.Fill(Me.dtXIBEMERKUNG)
                ' The XI remark of type 'ALLG' is shown only for exactly one row. Otherwise the
                ' field stays empty from the reset.
                If Me.dtXIBEMERKUNG.Rows.Count = 1 Then
                    Me.uteXIBemerkung.Text = iBSStr(Me.dtXIBEMERKUNG.Rows(0)("BEMERKUNG"))
                End If
            End If

            ' Events are re-enabled before returning so that later user edits are handled again.
            Me.KeineEvents = False

            Return True

        Catch exc As Exception
            ' The failure is reported through Fehlermeldung with the current stack trace and the
            ' exception, and the caller gets False. Controls may then be partly filled.
            Dim st As StackTrace = New StackTrace()
            Dim fehler As Fehlermeldung = New Fehlermeldung(st, exc, False, sMException)
            Return False
        Finally
            ' The matching loops leave row filters on these shared default views. Clearing them
            ' here, on both success and failure, stops the next reader from seeing only the last
            ' matched row.
            Me.dtGruppenInhalt.DefaultView.RowFilter = ""

            Me.dtBranche.DefaultView.RowFilter = ""
            Me.dtTaetig.DefaultView.RowFilter = ""
            Me.dtHIXIWerte.DefaultView.RowFilter = ""
            ' Disposes whichever command was created last, including one left open when a query
            ' threw.
            If cmdX IsNot Nothing Then cmdX.Dispose()
            ' Re-enabling events here covers the error path, where the assignment before Return
            ' True was never reached.
            Me.KeineEvents = False

        End Try

    End Function

#End Region  ' Vorlesen - Adresse lesen

End Class
