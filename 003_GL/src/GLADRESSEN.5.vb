' Fills the form's lookup tables (address groups and their entries, country codes, currency codes,
' languages and address statuses) and runs the address searches that fill dtHIADRES. The data
' comes from the ODBC connection cnnPGMDBIBS and from parameter rows read through DBZugriff. Most
' loaders clear their target table first, then parse or query and add rows. The searches either
' build a filtered SELECT from the search fields, or fetch a list of IDENT values one address at a
' time. Every method catches its own exceptions, reports them through Fehlermeldung and returns
' with whatever it had loaded by then.
Imports System.Data.Odbc
Imports iBS_Allg

Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Combo laden"
    ''' <summary>
    ''' Splits the joined GLADKLW/GLADTEXT result into dtGruppen, with one row per group number, and
    ''' dtGruppenInhalt, with one row per entry. GruppenNR starts at -1, so the first row always
    ''' opens a group. For example, NR_GLADTEXT values 1, 1, 2 give two group rows and three entry
    ''' rows.
    ''' </summary>
    Private Sub LadeGruppen()
        Dim objOdbcCommand As OdbcCommand = Nothing
        Dim objOdbcDataAdapter As OdbcDataAdapter = Nothing
        Dim dtGLADKLW As New DataTable
        Dim GruppenNR As Integer = -1

        Try
            dtGruppenInhalt.Rows.Clear()
            dtGruppen.Rows.Clear()

            objOdbcCommand = New OdbcCommand
            objOdbcCommand.Connection = cnnPGMDBIBS

            ' The inner JOIN leaves out any GLADKLW row that has no German GLADTEXT entry, so its
            ' group and entries never appear. The ORDER BY is what makes the change check below
            ' correct.
            objOdbcCommand.CommandText = "SELECT GLADKLW.*, GLADTEXT.BEZ AS GLADTEXT_BEZ FROM GLADKLW " &
                                         "JOIN GLADTEXT ON GLADTEXT.FIRMA = 0 AND GLADTEXT.VERFAHREN = '**' AND GLADTEXT.BENUTZER = 'GLUSER' " &
                                         "AND GLADTEXT.NR = 1 AND GLADTEXT.LFDNR = GLADKLW.NR_GLADTEXT AND GLADTEXT.SPRACHE = 'D' " &
                                         "ORDER BY GLADKLW.NR_GLADTEXT, GLADKLW.LFDNR"
            objOdbcDataAdapter = New OdbcDataAdapter(objOdbcCommand)
            objOdbcDataAdapter.Fill(dtGLADKLW)
            For Each objCurrentRow As DataRow In dtGLADKLW.Rows
                Dim nrRow As DataRow
                ' A group row is only added when the number differs from the previous row. Without
                ' the sort, a group that appears in two separate runs would produce duplicate
                ' group rows.
                If GruppenNR <> CInt(objCurrentRow("NR_GLADTEXT")) Then
                    GruppenNR = CInt(objCurrentRow("NR_GLADTEXT"))
                    Dim grRow As DataRow = dtGruppen.NewRow
                    grRow("GRUPPEN_NR") = CInt(objCurrentRow("NR_GLADTEXT"))
                    grRow("GRUPPEN_BEZ") = objCurrentRow("GLADTEXT_BEZ").ToString.TrimEnd
                    dtGruppen.Rows.Add(grRow)
                End If
                nrRow = dtGruppenInhalt.NewRow
                nrRow("GRUPPEN_NR") = CInt(objCurrentRow("NR_GLADTEXT"))
                nrRow("INHALT_NR") = CInt(objCurrentRow("LFDNR"))
                nrRow("INHALT_BEZ") = objCurrentRow("BEZ").ToString.TrimEnd
                ' GLADKLW.* returns whatever columns the table has, so ANZAHL is copied only when
                ' it is present.
                If dtGLADKLW.Columns.Contains("ANZAHL") = True Then
                    nrRow("ANZAHL") = iBSInt(objCurrentRow("ANZAHL"))
                End If
                dtGruppenInhalt.Rows.Add(nrRow)
            Next

        Catch ex As Exception
            Dim Fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            If objOdbcDataAdapter IsNot Nothing Then objOdbcDataAdapter.Dispose()
            If objOdbcCommand IsNot Nothing Then objOdbcCommand.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Parses the LAND parameter row '#' into dtLKZ, one row per country code. Each code is then
    ''' looked up in rows '#1', '#2' and '#3' to fill KZ_LAND, SPR and FW_CODE. If no parameter
    ''' table comes back, Exit Sub leaves dtLKZ empty.
    ''' </summary>
    Private Sub LadeLKZ()
        Dim dtGLPARAM As New DataTable
        Dim gltDaten As String

        Dim iKZ As String = ""
        Dim iDat As String = ""
        Try
            dtLKZ.Rows.Clear()

            dtGLPARAM = DBZugriff.GetGLPARAM(0, "LAND")
            If dtGLPARAM Is Nothing Then Exit Sub

            dtGLPARAM.DefaultView.RowFilter = "SO_NR='#'"
            ' Unless exactly one '#' row exists, no codes are added, and the three lookup loops
            ' below then have no rows to work on.
            If dtGLPARAM.DefaultView.Count = 1 Then
                gltDaten = dtGLPARAM.DefaultView(0).Item("DATEN").ToString
                ' The loop ends only when gltDaten is blank, so each GetErstesItem call has to
                ' consume part of it.
                Do Until gltDaten.Trim = ""
                    GetErstesItem(gltDaten, iKZ, iDat)
                    If iKZ.TrimEnd <> "" Then
                        Dim drGLPARAM As DataRow = dtLKZ.NewRow
                        drGLPARAM("LKZ") = iKZ.TrimEnd
                        ' When an entry has no text, the code stands in as its display text. For
                        ' example, code "DE" with a blank text gets T_LKZ "DE".
                        If iDat.TrimEnd <> "" Then
                            drGLPARAM("T_LKZ") = iDat.TrimEnd
                        Else
                            drGLPARAM("T_LKZ") = iKZ.TrimEnd
                        End If
                        ' KZ_LAND starts at 0 so it has a value even when no '#1' row exists.
                        drGLPARAM("KZ_LAND") = 0
                        dtLKZ.Rows.Add(drGLPARAM)
                    End If
                Loop
            End If

            ' The filter is the same on every pass. When '#1', '#2' or '#3' is missing or
            ' duplicated, that column keeps the value it had when the row was created.
            For Each drEntry As DataRow In dtLKZ.Rows
                dtGLPARAM.DefaultView.RowFilter = "SO_NR='#1'"
                If dtGLPARAM.DefaultView.Count = 1 Then
                    drEntry("KZ_LAND") = iBSInt(GetItemID(dtGLPARAM.DefaultView(0).Item("DATEN").ToString, drEntry("LKZ").ToString))
                End If
            Next

            For Each drEntry As DataRow In dtLKZ.Rows
                dtGLPARAM.DefaultView.RowFilter = "SO_NR='#2'"
                If dtGLPARAM.DefaultView.Count = 1 Then
                    drEntry("SPR") = GetItemID(dtGLPARAM.DefaultView(0).Item("DATEN").ToString, drEntry("LKZ").ToString)
                End If
            Next

            For Each drEntry As DataRow In dtLKZ.Rows
                dtGLPARAM.DefaultView.RowFilter = "SO_NR='#3'"
                If dtGLPARAM.DefaultView.Count = 1 Then
                    drEntry("FW_CODE") = iBSInt(GetItemID(dtGLPARAM.DefaultView(0).Item("DATEN").ToString, drEntry("LKZ").ToString))
                End If
            Next


        Catch ex As Exception
            Dim Fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            If dtGLPARAM IsNot Nothing Then dtGLPARAM.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Loads the currency codes of company 0 and of the current company GLDLLVar.Firma. If company
    ''' 0 has any codes, the current company's rows with a non-zero FW_CODE are removed, so only its
    ''' code-0 row survives. For example, company 0 with codes 1 and 2, plus company 5 with codes 0
    ''' and 3, keeps 1, 2 and company 5's 0.
    ''' </summary>
    Private Sub LadeFW_CODE()
        Dim objOdbcCommand As OdbcCommand = Nothing
        Dim objOdbcDataAdapter As OdbcDataAdapter = Nothing

        Try
            dtFW_CODE.Rows.Clear()

            objOdbcCommand = New OdbcCommand
            objOdbcCommand.Connection = cnnPGMDBIBS
            objOdbcCommand.CommandText = "SELECT FIRMA, FW_CODE, BEZ AS T_FW_CODE FROM GLFW_CODE WHERE (FIRMA = 0 OR FIRMA = ?)"
            objOdbcCommand.CommandType = CommandType.Text
            objOdbcCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = GLDLLVar.Firma

            objOdbcDataAdapter = New OdbcDataAdapter(objOdbcCommand)
            objOdbcDataAdapter.Fill(dtFW_CODE)

            dtFW_CODE.DefaultView.RowFilter = "FIRMA=0"
            If dtFW_CODE.DefaultView.Count > 0 Then
                dtFW_CODE.DefaultView.RowFilter = "FIRMA>0 AND FW_CODE<>0"
                ' Deleting through the filtered view drops the row from the view, so walking
                ' backwards keeps the remaining indexes valid.
                For i As Integer = dtFW_CODE.DefaultView.Count - 1 To 0 Step -1
                    dtFW_CODE.DefaultView.Item(i).Row.Delete()
                Next
            End If
            ' Commits the deletions so the rows leave the table instead of staying in Deleted
            ' state.
            dtFW_CODE.AcceptChanges()

        Catch ex As Exception
            Dim Fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            ' The filter is reset in Finally so the bound view shows every row even after an
            ' error.
            dtFW_CODE.DefaultView.RowFilter = ""
            If objOdbcDataAdapter IsNot Nothing Then objOdbcDataAdapter.Dispose()
            If objOdbcCommand IsNot Nothing Then objOdbcCommand.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Parses the SPRACHE parameter row '#' into dtSPR in the same way as the countries: an entry
    ''' without text shows its code. If the row is missing, dtSPR stays empty.
    ''' </summary>
    Private Sub LadeSPR()
        Dim gltDaten As String
        Dim iKZ As String = ""
        Dim iDat As String = ""

        Try
            dtSPR.Rows.Clear()

            Dim dtGLPARAM As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "SPRACHE", "#")
            If dtGLPARAM IsNot Nothing Then
                gltDaten = dtGLPARAM.Item("DATEN").ToString
                Do Until gltDaten.Trim = ""
                    GetErstesItem(gltDaten, iKZ, iDat)
                    If iKZ.TrimEnd <> "" Then
                        Dim drGLPARAM As DataRow = dtSPR.NewRow
                        drGLPARAM("SPR") = iKZ.TrimEnd
                        If iDat.TrimEnd <> "" Then
                            drGLPARAM("T_SPR") = iDat.TrimEnd
                        Else
                            drGLPARAM("T_SPR") = iKZ.TrimEnd
                        End If
                        dtSPR.Rows.Add(drGLPARAM)
                    End If
                Loop
            End If


        Catch ex As Exception
            Dim Fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        End Try


    End Sub

    ''' <summary>
    ''' First adds the statuses defined in the ADR_STATUS row '*'. It then adds every status
    ''' actually stored in GLADRES that is not already listed, labelled as active or inactive.
    ''' </summary>
    Private Sub LadeSTATUS()
        Dim objOdbcCommand As OdbcCommand = Nothing
        Dim objOdbcDataAdapter As OdbcDataAdapter = Nothing
        Dim dtGLADRES As New DataTable

        Dim iKZ As String = ""
        Dim iDat As String = ""

        Try
            Dim drGLPARAM As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ADR_STATUS", "*")
            If drGLPARAM IsNot Nothing Then
                Dim gltDaten As String = drGLPARAM.Item("DATEN").ToString
                Do Until gltDaten.Trim = ""
                    GetErstesItem(gltDaten, iKZ, iDat)

                    ' The check is a string comparison, so an entry is kept only when its trimmed
                    ' code sorts between "A" and "Z" and it has a text. Everything else is
                    ' skipped.
                    If (iKZ.Trim >= "A" AndAlso iKZ.Trim <= "Z" AndAlso iDat.Trim <> "") Then
                        dtSTATUS.Rows.Add(New Object() {iKZ.Trim, iDat.TrimEnd})
                    Else
                        Continue Do
                    End If
                Loop
            End If

            objOdbcCommand = New OdbcCommand
            objOdbcCommand.Connection = cnnPGMDBIBS
            objOdbcCommand.CommandText = "SELECT DISTINCT STATUS FROM GLADRES"
            objOdbcCommand.CommandType = CommandType.Text
            objOdbcDataAdapter = New OdbcDataAdapter(objOdbcCommand)

            objOdbcDataAdapter.Fill(dtGLADRES)
            For Each dr As DataRow In dtGLADRES.Rows
                dtSTATUS.DefaultView.RowFilter = "STATUS='" & dr.Item("STATUS").ToString & "'"
                ' Only statuses found in the data that the parameter row does not already define
                ' reach this point.
                If dtSTATUS.DefaultView.Count = 0 Then
                    Dim nr As DataRow = dtSTATUS.NewRow
                    nr("STATUS") = dr.Item("STATUS").ToString
                    ' Statuses up to "M" count as active and those from "N" on as inactive. This
                    ' is the same range the search uses for its active filter.
                    If nr("STATUS").ToString <= "M" Then
                        nr("T_STATUS") = dr.Item("STATUS").ToString & " (aktiv)"
                    ElseIf nr("STATUS").ToString >= "N" Then
                        nr("T_STATUS") = dr.Item("STATUS").ToString & " (inaktiv)"
                    End If
                    dtSTATUS.Rows.Add(nr)
                End If
            Next

        Catch ex As Exception
            Dim Fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            dtSTATUS.DefaultView.RowFilter = ""
            dtGLADRES.Dispose()
            If objOdbcDataAdapter IsNot Nothing Then objOdbcDataAdapter.Dispose()
            If objOdbcCommand IsNot Nothing Then objOdbcCommand.Dispose()
        End Try

    End Sub
#End Region

#Region "Such-Funktionen"
    ''' <summary>
    ''' Builds the address search from dvHIADRES_Select plus a WHERE clause made from the filled
    ''' search fields, then fills dtHIADRES through daGLADRES. The search first clears the
    ''' Ansprechpartner and Adressen tables.
    ''' </summary>
    Private Sub LadeHIADRES()
        Dim objOdbcCommand As OdbcCommand = Nothing
        Dim eOdbcType As OdbcType = OdbcType.Char 'nur für MSS eine VARCHAR

        Try
            If GLDLLVar.DBIBS_DBTYP = "MSS" Then eOdbcType = OdbcType.VarChar

            If dsPGM.Tables.Contains("Ansprechpartner") Then dsPGM.Tables("Ansprechpartner").Rows.Clear()
            If dsPGM.Tables.Contains("Adressen") Then dsPGM.Tables("Adressen").Rows.Clear()

            objOdbcCommand = New OdbcCommand
            objOdbcCommand.Connection = cnnPGMDBIBS

            Dim strTMP As String = dvHIADRES_Select
            Dim strWHERE As String
            ' Inactive addresses are excluded unless their display is switched on, or a specific
            ' address (EinRueckIDENT) is being reopened.
            If tsmiAnzeigeInaktiv.Checked = True OrElse EinRueckIDENT > 0 Then
                strWHERE = ""
            Else
                ' Each condition begins with " AND " so that conditions can simply be appended one
                ' after another.
                strWHERE = " AND STATUS >= 'A' AND STATUS <= 'M'"
            End If

            ' An IDENT above 0 overrides all text fields, so only the IDENT and the status
            ' condition apply.
            If iBSLng(uneIDENT.Value) > 0 Then
                strWHERE &= " AND IDENT = ?"
                objOdbcCommand.Parameters.Add("IDENT", OdbcType.Numeric).Value = CLng(uneIDENT.Value)
            Else
                If uteNAME1.Text.Trim <> "" Then
                    ' Every condition is added together with its parameter, which keeps the
                    ' positional '?' placeholders and the Parameters collection in the same order.
                    ' Any new field must keep that pairing.
                    strWHERE &= " AND UPPER(NAME1) LIKE ?"
                    ' The value is uppercased and compared against UPPER(column), so the match
                    ' ignores case.
                    objOdbcCommand.Parameters.Add("NAME1", eOdbcType).Value = LikeWert(UCase(uteNAME1.Value.ToString.TrimEnd))
                End If
                If uteNAME2.Text.Trim <> "" Then
                    strWHERE &= " AND UPPER(NAME2) LIKE ?"
                    objOdbcCommand.Parameters.Add("NAME2", eOdbcType).Value = LikeWert(UCase(uteNAME2.Value.ToString.TrimEnd))
                End If
                If uteNAME3.Text.Trim <> "" Then
                    strWHERE &= " AND UPPER(NAME3) LIKE ?"
                    objOdbcCommand.Parameters.Add("NAME3", eOdbcType).Value = LikeWert(UCase(uteNAME3.Value.ToString.TrimEnd))
                End If
                If uteNAME4.Text.Trim <> "" Then
                    strWHERE &= " AND UPPER(NAME4) LIKE ?"
                    objOdbcCommand.Parameters.Add("NAME4", eOdbcType).Value = LikeWert(UCase(uteNAME4.Value.ToString.TrimEnd))
                End If
                If uteSTR.Text.Trim <> "" Then
                    strWHERE &= " AND UPPER(STR) LIKE ?"
                    objOdbcCommand.Parameters.Add("STR", eOdbcType).Value = LikeWert(UCase(uteSTR.Value.ToString.TrimEnd))
                End If
                If iBSStr(ucboLKZ.Value) <> "" Then
                    ' The country is compared exactly, not with LIKE, and always as Char.
                    strWHERE &= " AND LKZ = ?"
                    objOdbcCommand.Parameters.Add("LKZ", OdbcType.Char).Value = iBSStr(ucboLKZ.Value)
                End If
                If utePLZ_STR.Text.Trim <> "" Then
                    strWHERE &= " AND UPPER(PLZ_STR) LIKE ?"
                    objOdbcCommand.Parameters.Add("PLZ_STR", eOdbcType).Value = LikeWert(UCase(utePLZ_STR.Value.ToString.TrimEnd))
                End If
                If uteORT.Text.Trim <> "" Then
                    strWHERE &= " AND UPPER(ORT) LIKE ?"
                    objOdbcCommand.Parameters.Add("ORT", eOdbcType).Value = LikeWert(UCase(uteORT.Value.ToString.TrimEnd))
                End If
                If uteTEL.Text.Trim <> "" Then
                    strWHERE &= " AND UPPER(TEL) LIKE ?"
                    objOdbcCommand.Parameters.Add("TEL", eOdbcType).Value = LikeWert(UCase(uteTEL.Value.ToString.TrimEnd))
                End If
                If uteFAX.Text.Trim <> "" Then
                    strWHERE &= " AND UPPER(FAX) LIKE ?"
                    objOdbcCommand.Parameters.Add("FAX", eOdbcType).Value = LikeWert(UCase(uteFAX.Value.ToString.TrimEnd))
                End If
                If uteE_MAIL1.Text.Trim <> "" Then
                    strWHERE &= " AND UPPER(E_MAIL1) LIKE ?"
                    objOdbcCommand.Parameters.Add("E_MAIL1", eOdbcType).Value = LikeWert(UCase(uteE_MAIL1.Value.ToString.TrimEnd))
                End If
                If uteE_MAIL2.Text.Trim <> "" Then
                    strWHERE &= " AND UPPER(E_MAIL2) LIKE ?"
                    objOdbcCommand.Parameters.Add("E_MAIL2", eOdbcType).Value = LikeWert(UCase(uteE_MAIL2.Value.ToString.TrimEnd))
                End If
                If uteINTERNET.Text.Trim <> "" Then
                    strWHERE &= " AND UPPER(INTERNET) LIKE ?"
                    objOdbcCommand.Parameters.Add("INTERNET", eOdbcType).Value = LikeWert(UCase(uteINTERNET.Value.ToString.TrimEnd))
                End If
                If uteMC.Text.Trim <> "" Then
                    strWHERE &= " AND UPPER(MC) LIKE ?"
                    objOdbcCommand.Parameters.Add("MC", eOdbcType).Value = LikeWert(UCase(uteMC.Value.ToString.TrimEnd))
                End If
                If uteNAME_KURZ.Text.Trim <> "" Then
                    strWHERE &= " AND UPPER(NAME_KURZ) LIKE ?"
                    objOdbcCommand.Parameters.Add("NAME_KURZ", eOdbcType).Value = LikeWert(UCase(uteNAME_KURZ.Value.ToString.TrimEnd))
                End If
            End If

            ' Mid from position 5 removes the leading " AND". For example, " AND STATUS >= 'A'"
            ' becomes " WHERE  STATUS >= 'A'".
            If strWHERE.Trim <> "" Then strTMP &= " WHERE " & Mid(strWHERE, 5)

            objOdbcCommand.CommandText = strTMP
            objOdbcCommand.CommandType = CommandType.Text
            ' A timeout of 0 lets the search run without a time limit.
            objOdbcCommand.CommandTimeout = 0

            daGLADRES.SelectCommand = objOdbcCommand

            daGLADRES.Fill(dtHIADRES)
            ' When one specific address is reopened and it is the only hit, an inactive status
            ' (from "N" on) is reported to the user.
            If EinRueckIDENT > 0 Then
                If dtHIADRES.Rows.Count = 1 AndAlso iBSLng(dtHIADRES.Rows(0)("IDENT")) = EinRueckIDENT Then
                    If iBSStr(dtHIADRES.Rows(0)("STATUS")) >= "N" Then
                        MessageBox.Show("Die Adresse hat einen inaktive Status!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If


        Catch ex As Exception
            Dim Fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            ' Resetting EinRueckIDENT in Finally brings the normal inactive filter back for the
            ' next search, even after an error.
            EinRueckIDENT = 0

        End Try


    End Sub

    ''' <summary>
    ''' Loads the addresses for every IDENT in the given table, then finishes the search with
    ''' EndeSuchen(True). Without an IDENT column nothing is loaded, but EndeSuchen still runs.
    ''' </summary>
    Private Sub LadeHIADRES_ueber_IDENT(ByVal ue_dtIDENT As DataTable)
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Clears the active grid row before the tables below are emptied.
            ugAnzeige.ActiveRow = Nothing

            If dsPGM.Tables.Contains("Ansprechpartner") Then dsPGM.Tables("Ansprechpartner").Rows.Clear()
            If dsPGM.Tables.Contains("Adressen") Then dsPGM.Tables("Adressen").Rows.Clear()

            If ue_dtIDENT.Columns.Contains("IDENT") = True Then
                For Each drEntry As DataRow In ue_dtIDENT.Rows
                    ' Errors for a single address are handled inside LadeHIADRES_eine_Adresse, so
                    ' the loop continues. A null IDENT, however, makes CLng throw here, which ends
                    ' the loop and skips EndeSuchen.
                    LadeHIADRES_eine_Adresse(CLng(drEntry("IDENT")))
                Next
            End If

            EndeSuchen(True)

        Catch ex As Exception
            Dim Fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            Me.Cursor = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' Queries an address only when its IDENT is not already in dtHIADRES, so a repeated IDENT is
    ''' fetched once.
    ''' </summary>
    Private Sub LadeHIADRES_eine_Adresse(ByVal ue_IDENT As Long)
        Dim objOdbcCommand As OdbcCommand = Nothing
        Dim objOdbcDataAdapter As OdbcDataAdapter = Nothing

        Try
            ' The IDENT is a Long, so the filter compares it as a plain number. The filter is
            ' cleared again in Finally.
            dtHIADRES.DefaultView.RowFilter = "IDENT=" & ue_IDENT
            If dtHIADRES.DefaultView.Count = 0 Then

                objOdbcCommand = New OdbcCommand
                objOdbcCommand.Connection = cnnPGMDBIBS

                objOdbcCommand.CommandText = dvHIADRES_Select & " WHERE IDENT = ?"
                objOdbcCommand.CommandType = CommandType.Text
                objOdbcCommand.Parameters.Add("IDENT", OdbcType.Numeric).Value = ue_IDENT

                objOdbcDataAdapter = New OdbcDataAdapter(objOdbcCommand)

                objOdbcDataAdapter.Fill(dtHIADRES)
            End If

        Catch ex As Exception
            Dim Fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            dtHIADRES.DefaultView.RowFilter = ""
            If objOdbcDataAdapter IsNot Nothing Then objOdbcDataAdapter.Dispose()
            If objOdbcCommand IsNot Nothing Then objOdbcCommand.Dispose()
        End Try

    End Sub

#End Region

End Class
