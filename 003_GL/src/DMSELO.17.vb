' Pushes the booking data of a posted invoice onto its document on an index server, and marks such
' documents as cancelled. The export function reads the head row of the given invoice table,
' meaning the one with the lowest ID_LFDNR. It checks out the Sord named by the archive ident
' after its "DMS-" prefix and fills index keys by position from the row, from company, person,
' cost-centre, ledger and voucher-type lookups, and from two tax-key queries over ODBC, then
' checks it back in. The cancel function checks out the same kind of Sord and writes "ja" into one
' key chosen by account type. Both open one index-server session per call, take no lock, end the
' session in Finally, return False only when an exception was caught, and return True on every
' other path, including when nothing was written.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.OleDb
Imports telleRioDokument
Imports telleRioDokument.DokumentModul

Imports System.IO
Imports EloixClient.IndexServer
Imports System.Web

Partial Public Module DMSELO

    ''' <summary>
    ''' Schreibt Daten online in die OAT-EIN-RNG-Maske
    ''' </summary>
    ''' <param name="ue_dtFIRECHBU">Datentabelle FIRECHBU der Rechnung (aus ELOOATSelect)</param>
    ''' <returns>True = ok, False = Fehler</returns>
    ''' <remarks></remarks>
    Public Function ELOOAT_EinRng_FIRECHBU2FIBUCH(ByVal ue_dtFIRECHBU As DataTable) As Boolean
        Dim cnnDMSPool As OdbcConnection = Nothing     ' DB-Connection zur DMS-Datenbank
        Dim cmdDMSPool As OdbcCommand = Nothing

        Dim conn As IXConnFactory = Nothing
        Dim ixConn As IXConnection = Nothing

        Dim strELOGUID As String = ""

        Dim strDBFeldname As String = ""
        Dim strDBFeldinhalt As String = ""

        Dim dblBetragEU As Double = 0
        Dim strKST_KTO As String = ""

        Try

            ' Nothing to do counts as success: a customer code other than "OAT", an empty
            ' index-server URL or an empty table all return True without contacting any server.
            If Not (GLDLLVar.KundenKuerzel = "OAT" AndAlso iBSVariable.GLDLLVar.ELO_IndexserverURL <> "") OrElse Not ue_dtFIRECHBU.Rows.Count > 0 Then
                ELOOAT_EinRng_FIRECHBU2FIBUCH = True
                Exit Function
            End If

            ' Sorting the view makes row 0 the row with the smallest ID_LFDNR, and every head
            ' field below is read from that row; all later row access goes through DefaultView so
            ' it follows this order.
            ue_dtFIRECHBU.DefaultView.Sort = "ID_LFDNR ASC"

            ' Only documents linked through an archive ident starting with "DMS-" are exported;
            ' any other ident is skipped and still reported as success.
            If Not iBSStr(ue_dtFIRECHBU.DefaultView(0)(strColA_IDENT_ARCHIV)).StartsWith("DMS-") Then
                ELOOAT_EinRng_FIRECHBU2FIBUCH = True
                Exit Function
            End If

            ' Mid from position 5 drops the four-character prefix, so "DMS-ABC  " gives the GUID
            ' "ABC".
            strELOGUID = Mid(iBSStr(ue_dtFIRECHBU.DefaultView(0)(strColA_IDENT_ARCHIV)), 5).TrimEnd()

            ' ELO Verbindung und Sord lesen
            conn = New IXConnFactory(GLDLLVar.ELO_IndexserverURL, "ELO-OAT", "1.0")
            ixConn = conn.Create(GLDLLVar.ELO_Benutzer, GLDLLVar.ELO_Passwort, "OATix", GLDLLVar.ELO_RunAs)
            ' The Sord is checked out without a lock, so the later checkin writes over whatever is
            ' on the server at that moment.
            Dim ei As EditInfo = ixConn.Ix.checkoutSord(strELOGUID, EditInfoC.mbSord, LockC.NO)
            Dim sord As Sord = ei.sord

            ' A document filed under a different mask is left untouched and the call still returns
            ' True, because the key positions used below only fit the incoming-invoice mask.
            If Not sord.mask = CDbl(GLDLLVar.ELO_OAT_EINRNG_Mask_Id) Then
                ELOOAT_EinRng_FIRECHBU2FIBUCH = True
                Exit Function
            End If

            strDBFeldinhalt = iBSStr(ue_dtFIRECHBU.DefaultView(0)(strColA_REF)).TrimEnd()
            ' Index keys are addressed by their position in the mask; a position beyond the mask's
            ' key count throws, which the outer Catch turns into False with nothing checked in.
            sord.objKeys(0).data = {strDBFeldinhalt}

            ' The voucher date is written as yyyyMMdd.
            strDBFeldinhalt = iBSDate(ue_dtFIRECHBU.DefaultView(0)(strColA_DAT_BELEG)).ToString("yyyyMMdd")
            sord.objKeys(1).data = {strDBFeldinhalt}

            ' The company number is padded to three digits, so 7 becomes "007".
            strDBFeldinhalt = iBSInt(ue_dtFIRECHBU.DefaultView(0)(strColA_FIRMA)).ToString("000")
            sord.objKeys(2).data = {strDBFeldinhalt}

            ' When the company lookup finds no row, key 3 keeps the value the Sord already had.
            Dim dtrFIRMA_1 As DataRow = GetGLFIRMA_1ROW(iBSInt(ue_dtFIRECHBU.DefaultView(0)(strColA_FIRMA)))
            If Not dtrFIRMA_1 Is Nothing Then
                strDBFeldinhalt = iBSStr(dtrFIRMA_1(strColA_BEZ1)).TrimEnd()
                sord.objKeys(3).data = {strDBFeldinhalt}
            End If

            strDBFeldinhalt = iBSLng(ue_dtFIRECHBU.DefaultView(0)(strColA_KTO)).ToString()
            sord.objKeys(4).data = {strDBFeldinhalt}

            ' The person and address lookup uses company, account type and account number from the
            ' head row; without a match, keys 5 to 8, 19, 36, 37, 62 and 63 all stay as they are.
            Dim dtrFIPERS_GLADRES_1 As DataRow = GetFIPERS_GLADRES_1ROW(iBSInt(ue_dtFIRECHBU.DefaultView(0)(strColA_FIRMA)), iBSStr(ue_dtFIRECHBU.DefaultView(0)(strColA_KTOA)), iBSLng(ue_dtFIRECHBU.DefaultView(0)(strColA_KTO)))
            If Not dtrFIPERS_GLADRES_1 Is Nothing Then
                ' For KZ_KTOA "E" only key 5 is set, from the booking text, and the address keys
                ' are not touched.
                If iBSStr(dtrFIPERS_GLADRES_1(strColA_KZ_KTOA)).TrimEnd = "E" Then
                    strDBFeldinhalt = iBSStr(ue_dtFIRECHBU.DefaultView(0)(strColA_TEXT)).TrimEnd()
                    sord.objKeys(5).data = {strDBFeldinhalt}
                Else
                    ' NAME2 is appended after a space only when it is not blank, so "Miller" plus
                    ' "GmbH" gives "Miller GmbH".
                    strDBFeldinhalt = iBSStr(dtrFIPERS_GLADRES_1(strColA_NAME1)).TrimEnd()
                    If Not iBSStr(dtrFIPERS_GLADRES_1(strColA_NAME2)).Trim = "" Then strDBFeldinhalt = strDBFeldinhalt & " " & iBSStr(dtrFIPERS_GLADRES_1(strColA_NAME2)).TrimEnd()
                    sord.objKeys(5).data = {strDBFeldinhalt}

                    strDBFeldinhalt = iBSStr(dtrFIPERS_GLADRES_1(strColA_STR)).TrimEnd()
                    sord.objKeys(6).data = {strDBFeldinhalt}

                    strDBFeldinhalt = iBSStr(dtrFIPERS_GLADRES_1(strColA_PLZ_STR)).TrimEnd()
                    sord.objKeys(7).data = {strDBFeldinhalt}

                    strDBFeldinhalt = iBSStr(dtrFIPERS_GLADRES_1(strColA_ORT)).TrimEnd()
                    sord.objKeys(8).data = {strDBFeldinhalt}

                    strDBFeldinhalt = iBSStr(dtrFIPERS_GLADRES_1(strColA_KTOA)).TrimEnd()
                    sord.objKeys(19).data = {strDBFeldinhalt}

                    strDBFeldinhalt = iBSStr(dtrFIPERS_GLADRES_1(strColA_FIPERW_IBAN)).TrimEnd()
                    sord.objKeys(36).data = {strDBFeldinhalt}

                    strDBFeldinhalt = iBSStr(dtrFIPERS_GLADRES_1(strColA_SWIFT)).TrimEnd()
                    sord.objKeys(37).data = {strDBFeldinhalt}

                    ' FIPERS.UST_ID_NR
                    Try
                        ' Each of the two tax-number keys sits in its own Try, so a missing column
                        ' or a too-short mask only skips that key and the export goes on.
                        strDBFeldinhalt = iBSStr(dtrFIPERS_GLADRES_1(strColA_FIPERW_STEUER_NR)).TrimEnd()
                        sord.objKeys(62).data = {strDBFeldinhalt}
                    Catch ex As Exception
                    End Try

                    ' FIPERS.UST_ID 
                    Try
                        strDBFeldinhalt = iBSStr(dtrFIPERS_GLADRES_1(strColA_UST_ID)).TrimEnd()
                        sord.objKeys(63).data = {strDBFeldinhalt}
                    Catch ex As Exception
                    End Try

                End If
            End If


            ' DB öffnen/schließen bei jedem Durchlauf, da sonst u.U. immer wieder die selbe DB geöffnet ist.
            '           (Vermutung: mehrere parallele ODBC-Verbindungen zur gleichen DB können nicht geöffnet werden)
            cnnDMSPool = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
            ' The connection stays open for the rest of the function and is closed in Finally.
            cnnDMSPool.Open()
            cmdDMSPool = New OdbcCommand
            cmdDMSPool.Connection = cnnDMSPool

            ' übergabe Steuersatz um Art des Steuersatzes zu ermitteln
            cmdDMSPool.CommandText =
               "SELECT ART" &
               " FROM GLSL_UST" &
               " WHERE FIRMA = ?" &
               "   AND GRP = ?" &
               "   AND SL_UST = ?"
            ' ODBC binds parameters by position, not by name, so the order of these three Add
            ' calls must match the order of the three ? markers.
            cmdDMSPool.Parameters.Add(strColA_FIRMA, OdbcType.Int).Value = iBSVariable.GLDLLVar.FIGRP_SL_UST_FIRMA
            cmdDMSPool.Parameters.Add("GRP", OdbcType.Char).Value = GLDLLVar.FIGRP_SL_UST
            cmdDMSPool.Parameters.Add("SL_UST", OdbcType.Int).Value = iBSInt(ue_dtFIRECHBU.DefaultView(0)(strColA_SL_UST))
            cmdDMSPool.CommandType = CommandType.Text
            ' The ART of the head row's tax key picks the net amount: for 3 or 4 the gross
            ' BETRAG_EU is used as is, otherwise the tax is taken off, so 119.00 gross with 19.00
            ' tax gives 100.00.
            Select Case iBSInt(cmdDMSPool.ExecuteScalar)
                Case 3, 4
                    dblBetragEU = kRound(iBSDbl(ue_dtFIRECHBU.DefaultView(0)(strColA_BETRAG_EU)), 2)
                Case Else
                    dblBetragEU = kRound(iBSDbl(ue_dtFIRECHBU.DefaultView(0)(strColA_BETRAG_EU)) - iBSDbl(ue_dtFIRECHBU.DefaultView(0)(strColA_UST_BETRAG_EU)), 2)
            End Select

            ' Each later line with a tax key has that key's RNG looked up, and when RNG is 2 the
            ' line's amount is taken off the net amount; a net amount of 100.00 and such a line of
            ' 10.00 give 90.00.
            For intLaufZeit = 0 To ue_dtFIRECHBU.Rows.Count - 1     ' Umsatzsteuer-Zeile
                If iBSInt(ue_dtFIRECHBU.DefaultView(intLaufZeit)(strColA_ID_LFDNR)) > 0 AndAlso iBSInt(ue_dtFIRECHBU.DefaultView(intLaufZeit)(strColA_SL_UST)) > 0 Then
                    ' übergabe Steuersatz um Art des Steuersatzes zu ermitteln
                    cmdDMSPool.Dispose()
                    cmdDMSPool = New OdbcCommand
                    cmdDMSPool.Connection = cnnDMSPool
                    cmdDMSPool.CommandText =
                       "SELECT RNG" &
                       " FROM GLSL_UST" &
                       " WHERE FIRMA = ?" &
                       "   AND GRP = ?" &
                       "   AND SL_UST = ?"
                    cmdDMSPool.Parameters.Add(strColA_FIRMA, OdbcType.Int).Value = iBSVariable.GLDLLVar.FIGRP_SL_UST_FIRMA
                    cmdDMSPool.Parameters.Add("GRP", OdbcType.Char).Value = GLDLLVar.FIGRP_SL_UST
                    cmdDMSPool.Parameters.Add("SL_UST", OdbcType.Int).Value = iBSInt(ue_dtFIRECHBU.DefaultView(intLaufZeit)(strColA_SL_UST))
                    cmdDMSPool.CommandType = CommandType.Text
                    If iBSInt(cmdDMSPool.ExecuteScalar) = 2 Then
                        dblBetragEU = dblBetragEU - kRound(iBSDbl(ue_dtFIRECHBU.DefaultView(intLaufZeit)(strColA_BETRAG_EU)), 2)
                    End If
                End If
            Next intLaufZeit

            ' With a culture whose group separator is "." and decimal separator is ",", 1234.5
            ' formats as "1.234,50" and is stored as "1234,50".
            strDBFeldinhalt = dblBetragEU.ToString("N2").Replace(".", "")
            sord.objKeys(9).data = {strDBFeldinhalt}

            ' The tax amount is read from the head row again and overwrites the net amount
            ' variable, whose value is already in key 9.
            dblBetragEU = iBSDbl(ue_dtFIRECHBU.DefaultView(0)(strColA_UST_BETRAG_EU))
            strDBFeldinhalt = dblBetragEU.ToString("N2")
            sord.objKeys(10).data = {strDBFeldinhalt}

            ' The gross amount of the head row is formatted the same way as the net amount in key
            ' 9.
            strDBFeldinhalt = iBSDbl(ue_dtFIRECHBU.DefaultView(0)(strColA_BETRAG_EU)).ToString("N2").Replace(".", "")
            sord.objKeys(11).data = {strDBFeldinhalt}

            ' Keys 25 to 29 take the voucher circle, voucher type, payment terms, tax key and
            ' posting month of the head row unchanged.
            strDBFeldinhalt = iBSInt(ue_dtFIRECHBU.DefaultView(0)(strColA_BELKR)).ToString()
            sord.objKeys(25).data = {strDBFeldinhalt}

            strDBFeldinhalt = iBSInt(ue_dtFIRECHBU.DefaultView(0)(strColA_BELA)).ToString()
            sord.objKeys(26).data = {strDBFeldinhalt}

            strDBFeldinhalt = iBSInt(ue_dtFIRECHBU.DefaultView(0)(strColA_ZB)).ToString()
            sord.objKeys(27).data = {strDBFeldinhalt}

            strDBFeldinhalt = iBSInt(ue_dtFIRECHBU.DefaultView(0)(strColA_SL_UST)).ToString()
            sord.objKeys(28).data = {strDBFeldinhalt}

            strDBFeldinhalt = iBSStr(ue_dtFIRECHBU.DefaultView(0)(strColA_BUMO))
            sord.objKeys(29).data = {strDBFeldinhalt}

            ' ELO                               TELLERIO
            ' OBJKEY47 GKonto1  (KONTO_OUT1)    GKTO, wenn KTOA_GKTO=S
            ' OBJKEY48 GKonto2  (KONTO_OUT2)    GKTO, wenn KTOA_GKTO=S
            ' OBJKEY49 GKonto3  (KONTO_OUT3)    GKTO, wenn KTOA_GKTO=S

            If iBSStr(ue_dtFIRECHBU.DefaultView(0)(strColA_KTOA_GKTO)).TrimEnd = "S" AndAlso
                iBSLng(ue_dtFIRECHBU.DefaultView(0)(strColA_GKTO)) > 0 Then
                ' When the head row itself is a ledger line with a counter account, that account
                ' alone fills key 46 and the other rows are not looked at.
                strDBFeldinhalt = iBSLng(ue_dtFIRECHBU.DefaultView(0)(strColA_GKTO)).ToString()
                sord.objKeys(46).data = {strDBFeldinhalt}
            Else
                ' Otherwise the distinct counter accounts of the ledger lines from row 1 onward
                ' are collected, each followed by "¿"; the InStr check skips values already
                ' collected, so 4400, 4400 and 6300 give "4400¿6300¿".
                Dim strAllGKONTO As String = ""
                For intLaufZeit = 1 To ue_dtFIRECHBU.DefaultView.Count - 1
                    If iBSStr(ue_dtFIRECHBU.DefaultView(intLaufZeit)(strColA_KTOA_GKTO)).TrimEnd = "S" AndAlso
                        iBSLng(ue_dtFIRECHBU.DefaultView(intLaufZeit)(strColA_GKTO)) > 0 Then
                        If InStr(strAllGKONTO, iBSStr(ue_dtFIRECHBU.DefaultView(intLaufZeit)(strColA_GKTO)) & "¿") = 0 Then
                            strAllGKONTO = strAllGKONTO & iBSStr(ue_dtFIRECHBU.DefaultView(intLaufZeit)(strColA_GKTO)) & "¿"
                        End If
                    End If
                Next
                ' The trailing separator is dropped before splitting so that no empty last element
                ' arises.
                If strAllGKONTO.EndsWith("¿") Then strAllGKONTO = Mid(strAllGKONTO, 1, strAllGKONTO.Length - 1)

                Dim strSplit() As String = strAllGKONTO.Split("¿")
                ' When no row qualified, the empty string still splits into one empty element, so
                ' key 46 is set to an empty value.
                If strSplit.Length = 1 Then
                    strDBFeldinhalt = strSplit(0)
                    sord.objKeys(46).data = {strDBFeldinhalt}
                ElseIf strSplit.Length > 1 Then
                    ' For several accounts the key's value array is resized to one slot per
                    ' account and filled in order.
                    ReDim sord.objKeys(46).data(strSplit.Length - 1)
                    For i = 0 To strSplit.Length - 1
                        sord.objKeys(46).data(i) = strSplit(i)
                    Next
                End If

            End If

            ' The department of the head row goes into key 48.
            strDBFeldinhalt = iBSInt(ue_dtFIRECHBU.DefaultView(0)(strColA_ABT)).ToString()
            sord.objKeys(48).data = {strDBFeldinhalt}

            ' Builds the cost array for key 39, with one entry per row that has a counter account
            ' and either is the ID_LFDNR 0 row or a ledger line. Entries are joined by Chr(182),
            ' and their fields are separated by ";".
            For n = 0 To ue_dtFIRECHBU.DefaultView.Count - 1
                ' ELO                               TELLERIO
                ' OBJKEY8 KSTKONTO (COST_ARRAY)     ID = 0 -> KOSTENSTELLE | ID > 0 -> KostenSt., wenn GKTO = 0, sonst KTOA_GKTO = S -> KOSTENSTELLE

                If (iBSInt(ue_dtFIRECHBU.DefaultView(n)(strColA_ID_LFDNR)) = 0 OrElse iBSStr(ue_dtFIRECHBU.DefaultView(n)(strColA_KTOA_GKTO)).TrimEnd = "S") AndAlso iBSLng(ue_dtFIRECHBU.DefaultView(n)(strColA_GKTO)) > 0 Then
                    ' The separator is put before every entry except the first, so no empty entry
                    ' comes first or last.
                    If strKST_KTO <> "" Then strKST_KTO = strKST_KTO & Chr(182)
                    ' A cost-centre or account name is appended after a space only when its lookup
                    ' finds a row; otherwise the field holds the number alone.
                    strKST_KTO = strKST_KTO & iBSLng(ue_dtFIRECHBU.DefaultView(n)(strColA_KOSTENSTELLE)).ToString()
                    Dim dtrBBKSTK_1 As DataRow = GetBBKSTK_1ROW(iBSInt(ue_dtFIRECHBU.DefaultView(n)(strColA_FIRMA)), iBSLng(ue_dtFIRECHBU.DefaultView(n)(strColA_KOSTENSTELLE)))
                    If Not dtrBBKSTK_1 Is Nothing Then
                        strKST_KTO = strKST_KTO & " " & iBSStr(dtrBBKSTK_1(strColA_TEXT3)).TrimEnd()
                    End If
                    strKST_KTO = strKST_KTO & ";"

                    strKST_KTO = strKST_KTO & iBSLng(ue_dtFIRECHBU.DefaultView(n)(strColA_GKTO)).ToString()
                    Dim dtrFISACH_1 As DataRow = GetFISACH_1ROW(iBSInt(ue_dtFIRECHBU.DefaultView(n)(strColA_FIRMA)), iBSLng(ue_dtFIRECHBU.DefaultView(n)(strColA_GKTO)))
                    If Not dtrFISACH_1 Is Nothing Then
                        strKST_KTO = strKST_KTO & " " & iBSStr(dtrFISACH_1(strColA_BEZ)).TrimEnd()
                    End If
                    strKST_KTO = strKST_KTO & ";"

                    dblBetragEU = iBSDbl(ue_dtFIRECHBU.DefaultView(n)(strColA_BETRAG_EU))
                    ' Only the ID_LFDNR 0 row has its tax taken off, so its field holds a net
                    ' amount while other lines keep their own amount.
                    If iBSInt(ue_dtFIRECHBU.DefaultView(n)(strColA_ID_LFDNR)) = 0 Then dblBetragEU = dblBetragEU - iBSDbl(ue_dtFIRECHBU.DefaultView(n)(strColA_UST_BETRAG_EU))   ' ID_LFDNR = 0 -> GKTO
                    ' The amount ends with "." as decimal mark and no group separator under a
                    ' culture like German, so 1234.5 becomes "1.234,50" and then "1234.50".
                    strKST_KTO = strKST_KTO & dblBetragEU.ToString("N2").Replace(".", "").Replace(",", ".")
                    strKST_KTO = strKST_KTO & ";"

                    ' The fixed value 19 is written for every entry.
                    strKST_KTO = strKST_KTO & "19;"

                    If iBSInt(ue_dtFIRECHBU.DefaultView(n)(strColA_ID_LFDNR)) = 0 AndAlso
                        iBSStr(ue_dtFIRECHBU.DefaultView(n)(strColA_KTOA)).TrimEnd <> "S" Then
                        ' BELA-Tabelle lesen und im Array darstellen
                        Dim dtrGLBELA_1 As DataRow = GetGLBELA_1ROW(iBSInt(ue_dtFIRECHBU.DefaultView(n)(strColA_FIRMA)), iBSInt(ue_dtFIRECHBU.DefaultView(n)(strColA_BELA)))
                        ' For the ID_LFDNR 0 row of a non-ledger account, the counter voucher type
                        ' from the voucher-type lookup is written after a space; without a lookup
                        ' row the field stays empty.
                        If Not dtrGLBELA_1 Is Nothing Then
                            strKST_KTO = strKST_KTO & " " & iBSInt(dtrGLBELA_1(strColA_BELA_GEGEN)).ToString()
                        End If
                    Else
                        ' All other entries take the row's own voucher type.
                        strKST_KTO = strKST_KTO & iBSInt(ue_dtFIRECHBU.DefaultView(n)(strColA_BELA)).ToString()
                    End If
                    strKST_KTO = strKST_KTO & ";"

                    strKST_KTO = strKST_KTO & iBSInt(ue_dtFIRECHBU.DefaultView(n)(strColA_SL_UST)).ToString
                    strKST_KTO = strKST_KTO & ";"

                    strKST_KTO = strKST_KTO & "none;none;"   '  EXTKTO;AKTIVIERUNGSKTO

                    ' FIPOSX.KZ_SPERRE -> STEUERGRUPPE:
                    If iBSStr(ue_dtFIRECHBU.DefaultView(n)(strColA_KZ_SPERRE)).Trim <> "" AndAlso
                        iBSStr(ue_dtFIRECHBU.DefaultView(n)(strColA_KZ_SPERRE)).Trim <> "N" Then
                        ' A blank KZ_SPERRE or one equal to "N" is written as "none", as are the
                        ' two fixed fields before it.
                        strKST_KTO = strKST_KTO & iBSStr(ue_dtFIRECHBU.DefaultView(n)(strColA_KZ_SPERRE)).TrimEnd() & ";"
                    Else
                        strKST_KTO = strKST_KTO & "none;"
                    End If

                    ' FIPOSX.TEXT_GB -> STAMMTEXT_EXT.
                    If iBSStr(ue_dtFIRECHBU.DefaultView(n)(strColA_TEXT_GB)).Trim <> "" Then
                        ' The last field has no trailing ";", so an entry has ten fields; with no
                        ' name lookups found it reads like
                        ' "100;4400;50.00;19;12;2;none;none;none;none".
                        strKST_KTO = strKST_KTO & iBSStr(ue_dtFIRECHBU.DefaultView(n)(strColA_TEXT_GB)).TrimEnd()
                    Else
                        strKST_KTO = strKST_KTO & "none"
                    End If

                End If
            Next n

            ' Key 39 is written only when at least one row qualified; a single entry is stored as
            ' one value, and several entries become one value each.
            If strKST_KTO <> "" Then
                Dim strSplit() As String = strKST_KTO.Split(Chr(182))
                If strSplit.Length = 1 Then
                    sord.objKeys(39).data = {strKST_KTO}
                Else
                    ReDim sord.objKeys(39).data(strSplit.Length - 1)
                    For i = 0 To strSplit.Length - 1
                        sord.objKeys(39).data(i) = strSplit(i)
                    Next
                End If
            End If

            ' STATUS:
            strDBFeldinhalt = "TELLERIO_GEBUCHT"
            ' The status key is set to the fixed value TELLERIO_GEBUCHT on every export.
            sord.objKeys(44).data = {strDBFeldinhalt}

            Try
                ' Beleg:
                strDBFeldinhalt = iBSLng(ue_dtFIRECHBU.DefaultView(0)(strColA_BELEG)).ToString()
                ' The voucher number has its own Try so that a mask without key 66 still gets
                ' checked in.
                sord.objKeys(66).data = {strDBFeldinhalt}
            Catch ex As Exception

            End Try

            ' Export in Prozess starten:            
            ixConn.Ix.checkinSord(sord, SordC.mbAll, LockC.NO)
            ' All key changes were made on the local Sord, so any failure before the checkin
            ' leaves the stored document unchanged; True is returned only after the checkin came
            ' back without an exception.
            ELOOAT_EinRng_FIRECHBU2FIBUCH = True

            Exit Function
        Catch ex As Exception
            Dim myST As New System.Diagnostics.StackTrace()
            ' The error is reported through Fehlermeldung with the current stack trace, and the
            ' caller only sees False.
            Dim myFehler As New Fehlermeldung(myST, ex, False)
            ELOOAT_EinRng_FIRECHBU2FIBUCH = False
            Exit Function
        Finally
            ' Finally also runs after each early Exit Function, so the ODBC objects are released
            ' and the session opened by Create is logged out whichever way the function leaves.
            If Not cnnDMSPool Is Nothing Then
                If cnnDMSPool.State Then cnnDMSPool.Close()
                cnnDMSPool.Dispose()
            End If
            If Not cmdDMSPool Is Nothing Then
                cmdDMSPool.Dispose()
            End If
            If Not ixConn Is Nothing Then
                ixConn.Logout()
                ixConn = Nothing
            End If
            If Not conn Is Nothing Then
                conn = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Markiert das Dokument als "Storno" 
    ''' </summary>
    ''' <param name="ue_KTOA">KTOA (D = AUSG / K = EING / S = Storno)</param>
    ''' <param name="ue_IDENT_ARCHIV">enthält die ELO-Guid</param>
    ''' <returns>Boolean</returns>
    Public Function ELOOAT_SetzeStorno(ByVal ue_FIRMA As Integer, ByVal ue_KTOA As String, ByVal ue_IDENT_ARCHIV As String) As Boolean
        Dim conn As IXConnFactory = Nothing
        Dim ixConn As IXConnection = Nothing
        Dim strELOGUID As String = ""
        Dim intMaskId As Integer = 0
        Dim intIndexPosition As Integer = 0

        Dim strDBFeldname As String = ""
        Dim strDBFeldinhalt As String = ""        ' Inhalt DB-Feld
        Dim strSql As String = ""
        Try
            ' Only "OAT" with an index-server URL, an account type starting with D or K, and an
            ' ident starting with "DMS-" go on; every other input returns True without a server
            ' call, while a Nothing argument throws and ends in the Catch.
            If Not (GLDLLVar.KundenKuerzel = "OAT" AndAlso iBSVariable.GLDLLVar.ELO_IndexserverURL <> "" AndAlso (ue_KTOA.StartsWith("D") OrElse ue_KTOA.StartsWith("K"))) OrElse
               Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then
                ELOOAT_SetzeStorno = True
                Exit Function
            End If

            ' The GUID is taken from the ident after its four-character prefix, as in the export.
            strELOGUID = Mid(ue_IDENT_ARCHIV, 5).TrimEnd()

            ' ELO Verbindung und Sord lesen
            conn = New IXConnFactory(GLDLLVar.ELO_IndexserverURL, "ELO-OAT", "1.0")
            ixConn = conn.Create(GLDLLVar.ELO_Benutzer, GLDLLVar.ELO_Passwort, "OATix", GLDLLVar.ELO_RunAs)
            Dim ei As EditInfo = ixConn.Ix.checkoutSord(strELOGUID, EditInfoC.mbSord, LockC.NO)
            Dim sord As Sord = ei.sord

            ' Because of the guard, exactly one branch runs, so the mask id and the key position
            ' are always set: D uses the outgoing-invoice mask with key 5, and K uses the
            ' incoming-invoice mask with key 60.
            If ue_KTOA.StartsWith("D") Then
                intMaskId = CInt(GLDLLVar.ELO_OAT_AUSRNG_Mask_Id)
                intIndexPosition = 5
            ElseIf ue_KTOA.StartsWith("K") Then
                intMaskId = CInt(GLDLLVar.ELO_OAT_EINRNG_Mask_Id)
                intIndexPosition = 60
            End If

            If Not sord.mask = intMaskId Then
                ' A mask mismatch shows a message box but returns True, so the caller cannot tell
                ' it apart from a successful cancel.
                MessageBox.Show("MaskId des Dokuments passt nicht.", "ELOOAT_SetzeStorno", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ELOOAT_SetzeStorno = True
                Exit Function
            End If
            strDBFeldinhalt = "ja"
            ' Only the chosen key is changed; every other key is checked in with the values it had
            ' on checkout.
            sord.objKeys(intIndexPosition).data = {strDBFeldinhalt}

            ' Export in Prozess starten:            
            ixConn.Ix.checkinSord(sord, SordC.mbAll, LockC.NO)

            ' True here means the checkin returned without an exception.
            ELOOAT_SetzeStorno = True
            Exit Function
        Catch ex As Exception
            Dim myST As New System.Diagnostics.StackTrace()
            Dim myFehler As New Fehlermeldung(myST, ex, False)
            ELOOAT_SetzeStorno = False
            Exit Function
        Finally
            ' Logging out in Finally ends the session on every path after it was created,
            ' including the mask-mismatch exit.
            If Not ixConn Is Nothing Then
                ixConn.Logout()
                ixConn = Nothing
            End If
            If Not conn Is Nothing Then
                conn = Nothing
            End If
        End Try
    End Function

End Module
