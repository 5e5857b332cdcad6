' Files document files into the index server through the EloixClient API, but only for one
' customer code taken from the global settings in iBSVariable.GLDLLVar. One function checks in a
' given file as a single new document under a folder id supplied by the caller. The other reads
' one posting row from the ODBC database and fills the new entry's index fields from that row and
' from an optional sibling .TXT file. It then checks in the file, plus an optional sibling .XML
' file as a second version, writes the new object id back into the row, and moves the processed
' files to an InELO subfolder. Both open their own index server session per call and log out in
' Finally, report failures by message box or Fehlermeldung with False, and do nothing when the
' customer code does not match or the path is blank.
Imports System.Runtime.InteropServices
Imports EloixClient.IndexServer
Imports System.IO
Imports System.Data.Odbc

Partial Public Module DMSELO
#Region "Soldevel"

    ''' <summary>
    ''' Files one existing file as a new document under the folder id ue_OrdnerObjectId. It returns
    ''' False when the file is missing or any call throws. The entry name is the file name without
    ''' extension, e.g. "Scan17" for "C:\In\Scan17.pdf", and its date is ZeitMarke() in the 8-digit
    ''' yyyyMMdd form. Unlike ELOSoldevel_AusRng it sets no index fields, reads no database and
    ''' leaves the file where it is.
    ''' </summary>
    Public Function ELOSoldevel_Dokument2FreieEingabe(ByVal ue_OrdnerObjectId As String, ByVal ue_DokumentenPfad As String) As Boolean
        ' Declared outside the Try and set to Nothing, so Finally can tell whether a session was
        ' actually created before logging out.
        Dim cFact As IXConnFactory = Nothing
        Dim conn As IXConnection = Nothing

        Try
            ' Only the SOLDEVEL customer with a non-blank path does any work. Otherwise execution
            ' falls through to the final Return True.
            If iBSVariable.GLDLLVar.KundenKuerzel = "SOLDEVEL" _
           AndAlso ue_DokumentenPfad.Trim <> "" Then

                ' A missing file is reported and returns False before any index server session is
                ' opened.
                If My.Computer.FileSystem.FileExists(ue_DokumentenPfad) = False Then
                    MessageBox.Show("Kann Dokument nicht finden " & "[" & ue_DokumentenPfad & "].", "ELOSoldevel_Dokument2FreieEingabe",
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                cFact = New IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL, "ELO-Soldevel", "1.0")
                ' The session uses the credentials and run-as user from the global settings. It is
                ' logged out in Finally on every exit, including the Return statements inside the
                ' Try.
                conn = cFact.Create(iBSVariable.GLDLLVar.ELO_Benutzer, iBSVariable.GLDLLVar.ELO_Passwort, "SOLDEVELix", iBSVariable.GLDLLVar.ELO_RunAs)

                ' createDoc is given the target folder id and mask 0. The sord of the returned
                ' EditInfo is filled in here and then handed to checkinDocEnd.
                Dim outInfo As EditInfo = conn.Ix.createDoc(ue_OrdnerObjectId, 0, Nothing, EditInfoC.mbSordDocAtt)
                Dim sord As Sord = outInfo.sord
                sord.name = Path.GetFileNameWithoutExtension(ue_DokumentenPfad)
                sord.XDateIso = ZeitMarke().ToString("yyyyMMdd")

                ' The upload has three steps that must stay in this order. checkinDocBegin returns
                ' the document with an upload url per version, Upload sends the file to that url,
                ' and checkinDocEnd commits the sord with the upload result, here without a lock.
                Dim document As New Document
                document.docs = {New DocVersion}
                ' The version takes the sord's own path and encryption set, so it is stored the
                ' way the new entry is configured.
                document.docs(0).pathId = sord.path
                document.docs(0).encryptionSet = sord.details.encryptionSet
                document.docs(0).ext = conn.GetFileExt(ue_DokumentenPfad)
                document = conn.Ix.checkinDocBegin(document)
                document.docs(0).uploadResult = conn.Upload(document.docs(0).url, ue_DokumentenPfad)
                document = conn.Ix.checkinDocEnd(sord, SordC.mbAll, document, LockC.NO)

                Return True

            End If

        Catch ex As Exception

            ' The exception is passed to Fehlermeldung with the current stack trace; the caller
            ' only sees False.
            Dim objFehl As Fehlermeldung
            objFehl = New Fehlermeldung(New StackTrace, ex, False)

            Return False
        Finally
            If conn IsNot Nothing Then
                conn.Logout()
                conn = Nothing
            End If
            If cFact IsNot Nothing Then
                cFact = Nothing
            End If

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Files the document of the posting line identified by the five key values. It requires
    ''' exactly one FIBUCH row, fills index fields 0 to 14 from that row and the optional sibling
    ''' files, checks in the document, writes "DMS-" plus the new object id into TEXT2 of that row,
    ''' and then moves the files. If the update does not hit exactly one row, the method returns
    ''' False although the document is already checked in.
    ''' </summary>
    Public Function ELOSoldevel_AusRng(ByVal ue_FIRMA As Integer, _
                                      ByVal ue_JOURNAL_NR As Integer, _
                                      ByVal ue_BELKR As Integer, _
                                      ByVal ue_USER_NR As Integer, _
                                      ByVal ue_LFD_NR_USER As Integer, _
                                      ByVal ue_DokumentenPfad As String) As Boolean

        Dim cFact As IXConnFactory = Nothing
        Dim conn As IXConnection = Nothing
        Dim cnODBC As OdbcConnection = Nothing
        Dim cmdODBC As OdbcCommand = Nothing
        Dim adpODBC As OdbcDataAdapter = Nothing
        ' Both DataTables exist from the start so Finally can dispose them without null checks;
        ' the ODBC objects start as Nothing and are checked there.
        Dim dtbODBC As New DataTable
        Dim drwODBC As DataRow = Nothing
        Dim dtbLFDNRUSER As New DataTable
        Dim sDokPfadTXT As String = "" ' Dokument-Pfad
        Dim sDokPfadXML As String = "" ' Dokument-Pfad
        Dim sWert As String = ""
        Dim sValue As String = ""

        Try
            If iBSVariable.GLDLLVar.KundenKuerzel = "SOLDEVEL" _
           AndAlso ue_DokumentenPfad.Trim <> "" Then

                If My.Computer.FileSystem.FileExists(ue_DokumentenPfad) = False Then
                    ' A file missing from its folder is looked for in the InELO subfolder, where
                    ' this method moves filed documents further below. For "C:\Scan\R1.pdf" that
                    ' is "C:\Scan\InELO\R1.pdf". If it is found there, the .TXT and .XML siblings
                    ' are also looked for in that location.
                    Dim sDokPfadInELO As String = System.IO.Path.GetDirectoryName(ue_DokumentenPfad) & "\" & "InELO\" & System.IO.Path.GetFileName(ue_DokumentenPfad)
                    If My.Computer.FileSystem.FileExists(sDokPfadInELO) = True Then
                        ue_DokumentenPfad = sDokPfadInELO
                    Else
                        MessageBox.Show("Kann Dokument nicht finden " & "[" & ue_DokumentenPfad & "].", "ELOSoldevel_AusRng",
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End If
                'ODBC-Connection aufbauen
                cnODBC = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)

                cmdODBC = New OdbcCommand()
                cmdODBC.Connection = cnODBC
                ' The five WHERE values select one posting line. Each LEFT JOIN adds a column that
                ' is null when it finds no match: the company name, the address reached through
                ' FIPERS by the line's SA and KTO, GLSL_UST.SATZ and GLZB.BEZ. GLSL_UST and GLZB
                ' are matched on configured company and group values, not on the posting's own
                ' company.
                cmdODBC.CommandText = "SELECT FIBUCH.*, " & _
                                      "RTRIM(GLFIRMA.BEZ1) AS GLFIRMA_BEZ1, " & _
                                      "RTRIM(GLADRES.NAME1) AS GLADRES_NAME1, " & _
                                      "RTRIM(GLADRES.STR) AS GLADRES_STR, " & _
                                      "RTRIM(GLADRES.PLZ_STR) AS GLADRES_PLZ_STR, " & _
                                      "RTRIM(GLADRES.ORT) AS GLADRES_ORT, " & _
                                      "GLSL_UST.SATZ AS GLSL_UST_SATZ, " & _
                                      "RTRIM(GLZB.BEZ) AS GLZB_BEZ " & _
                                      "FROM FIBUCH " & _
                                      "LEFT JOIN GLFIRMA ON GLFIRMA.FIRMA = FIBUCH.FIRMA " & _
                                      "LEFT JOIN FIPERS " & _
                                      "ON FIPERS.FIRMA = FIBUCH.FIRMA " & _
                                      "AND FIPERS.KTOA = FIBUCH.SA " & _
                                      "AND FIPERS.KTO = FIBUCH.KTO " & _
                                      "LEFT JOIN GLADRES " & _
                                      "ON GLADRES.IDENT = FIPERS.IDENT_ADRESSE " & _
                                      "LEFT JOIN GLSL_UST " & _
                                      "ON GLSL_UST.FIRMA = ? " & _
                                      "AND GLSL_UST.SL_UST = FIBUCH.SL_UST " & _
                                      "AND GLSL_UST.GRP = ? " & _
                                      "LEFT JOIN GLZB " & _
                                      "ON GLZB.FIRMA = ? " & _
                                      "AND GLZB.ZB = FIBUCH.ZB " & _
                                      "AND GLZB.GRP = ? " & _
                                      "WHERE FIBUCH.FIRMA = ? " & _
                                      "  AND FIBUCH.JOURNAL_NR = ? " & _
                                      "  AND FIBUCH.BELKR = ? " & _
                                      "  AND FIBUCH.USER_NR = ? " & _
                                      "  AND FIBUCH.LFD_NR_USER = ?"

                ' ODBC binds the "?" placeholders by position, not by the parameter names. The
                ' nine Add calls must therefore follow the placeholder order: four for the
                ' GLSL_UST and GLZB joins, then the five WHERE keys.
                cmdODBC.CommandType = CommandType.Text

                '-------------------------------
                cmdODBC.Parameters.Add("GLSL_UST_FIRMA", OdbcType.Int).Value = iBSVariable.GLDLLVar.FIGRP_SL_UST_FIRMA
                cmdODBC.Parameters.Add("GLSL_UST_GRP", OdbcType.Char).Value = iBSVariable.GLDLLVar.FIGRP_SL_UST
                cmdODBC.Parameters.Add("GLZB_FIRMA", OdbcType.Int).Value = iBSVariable.GLDLLVar.FIGRP_ZB_FIRMA
                cmdODBC.Parameters.Add("GLZB_GRP", OdbcType.Char).Value = iBSVariable.GLDLLVar.FIGRP_ZB
                cmdODBC.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
                cmdODBC.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = ue_JOURNAL_NR
                cmdODBC.Parameters.Add("BELKR", OdbcType.Int).Value = ue_BELKR
                cmdODBC.Parameters.Add("USER_NR", OdbcType.Int).Value = ue_USER_NR
                cmdODBC.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = ue_LFD_NR_USER
                '-------------------------------

                adpODBC = New OdbcDataAdapter(cmdODBC)
                ' Fill opens the still closed connection itself and closes it again afterwards, so
                ' the connection is closed again after this call.
                adpODBC.Fill(dtbODBC)
                '-------------------------------
                If dtbODBC.Rows.Count <> 1 Then
                    ' Both zero rows and duplicate rows stop here. The key is shown zero-padded,
                    ' e.g. journal 12, BELKR 3, user 5 and running number 7 give
                    ' "[0012-03-05-0007-]".
                    MessageBox.Show("Kann Buchung nicht finden " & "[" & ue_JOURNAL_NR.ToString("0000") & "-" & ue_BELKR.ToString("00") & "-" & ue_USER_NR.ToString("00") & "-" & ue_LFD_NR_USER.ToString("0000") & "-].", "ELOSoldevel_AusRng",
                       MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Else
                    drwODBC = dtbODBC.Rows(0)
                End If
                '-------------------------------

                cFact = New IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL, "ELO-Soldevel", "1.0")
                conn = cFact.Create(iBSVariable.GLDLLVar.ELO_Benutzer, iBSVariable.GLDLLVar.ELO_Passwort, "SOLDEVELix", iBSVariable.GLDLLVar.ELO_RunAs)
                ' Folder and mask come from the global settings here, while
                ' ELOSoldevel_Dokument2FreieEingabe takes the folder from its caller and uses mask
                ' 0.
                Dim outInfo As EditInfo = conn.Ix.createDoc(iBSVariable.GLDLLVar.ELO_Soldevel_AUSRNG_Ordner_Id, _
                                                             iBSVariable.GLDLLVar.ELO_Soldevel_AUSRNG_Mask_Id, _
                                                             Nothing, EditInfoC.mbSordDocAtt)
                Dim sord As Sord = outInfo.sord
                sord.name = Path.GetFileNameWithoutExtension(ue_DokumentenPfad)

                sord.XDateIso = iBSDate(drwODBC.Item("DAT_BELEG")).ToString("yyyyMMdd")
                '------------------------
                sValue = iBSLng(drwODBC.Item("BELEG")).ToString
                ' Index fields are addressed by position, so this code needs the sord to have at
                ' least 15 objKeys in this order. A missing position throws and ends in the Catch
                ' with False. Each data array holds one value, unless a field below is given
                ' several.
                sord.objKeys(0).data = {sValue}
                '------------------------
                sValue = iBSLng(drwODBC.Item("KTO")).ToString
                sord.objKeys(1).data = {sValue}
                '------------------------
                sValue = iBSStr(drwODBC.Item("GLADRES_NAME1")) 'Name1
                sord.objKeys(2).data = {sValue}
                '------------------------
                sValue = iBSStr(drwODBC.Item("GLADRES_STR")) 'Straße
                sord.objKeys(3).data = {sValue}
                '------------------------
                sValue = iBSStr(drwODBC.Item("GLADRES_PLZ_STR")) & " " & iBSStr(drwODBC.Item("GLADRES_ORT")) 'Ort
                sord.objKeys(4).data = {sValue}
                '------------------------
                sValue = iBSDate(drwODBC.Item("DAT_BELEG")).ToString("yyyyMMdd") 'Belegdatum
                sord.objKeys(5).data = {sValue}
                '------------------------
                'keine yyyyMMdd-Konversion notwendig (yyyyMMdd-Konversion wird in Multiselect legacy-mäßig durchgeführt)
                If iBSLng(drwODBC.Item("KOSTENSTELLE")) > 0 Then
                    '------------------------
                    sValue = iBSLng(drwODBC.Item("KOSTENSTELLE")).ToString
                    sord.objKeys(6).data = {sValue}
                Else
                    ' When the line itself has no positive KOSTENSTELLE, the values are collected
                    ' from all lines of the same posting whose LFD_NR_USER or LFD_NR_USER_PR
                    ' equals this line's running number. The old command and adapter are disposed
                    ' first because both variables are reassigned.
                    cmdODBC.Dispose()
                    adpODBC.Dispose()
                    '-------------------------------
                    cmdODBC = New OdbcCommand()
                    cmdODBC.Connection = cnODBC
                    ' DISTINCT with ascending order lists each positive cost centre once and in a
                    ' fixed order. With no matching row, field 6 keeps whatever createDoc put
                    ' there.
                    cmdODBC.CommandText = "SELECT DISTINCT KOSTENSTELLE FROM FIBUCH " & _
                                          "WHERE FIRMA = ? " & _
                                          "  AND JOURNAL_NR = ? " & _
                                          "  AND BELKR = ? " & _
                                          "  AND USER_NR = ? " & _
                                          "  AND (LFD_NR_USER = ? " & _
                                          "OR LFD_NR_USER_PR = ?) " & _
                                          "  AND KOSTENSTELLE > 0 " & _
                                          "ORDER BY KOSTENSTELLE ASC"

                    cmdODBC.CommandType = CommandType.Text

                    '-------------------------------
                    cmdODBC.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(drwODBC.Item("FIRMA"))
                    cmdODBC.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = iBSInt(drwODBC.Item("JOURNAL_NR"))
                    cmdODBC.Parameters.Add("BELKR", OdbcType.Int).Value = iBSInt(drwODBC.Item("BELKR"))
                    cmdODBC.Parameters.Add("USER_NR", OdbcType.Int).Value = iBSInt(drwODBC.Item("USER_NR"))
                    cmdODBC.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = iBSInt(drwODBC.Item("LFD_NR_USER"))
                    ' The same running number is bound twice because each side of the OR has its
                    ' own placeholder.
                    cmdODBC.Parameters.Add("LFD_NR_USER_PR", OdbcType.Int).Value = iBSInt(drwODBC.Item("LFD_NR_USER"))
                    '-------------------------------

                    adpODBC = New OdbcDataAdapter(cmdODBC)
                    adpODBC.Fill(dtbLFDNRUSER)
                    '-------------------------------
                    If dtbLFDNRUSER.Rows.Count = 1 Then
                        '------------------------
                        sValue = iBSLng(dtbLFDNRUSER.Rows(0).Item("KOSTENSTELLE")).ToString
                        sord.objKeys(6).data = {sValue}
                    ElseIf dtbLFDNRUSER.Rows.Count > 1 Then
                        ' Count - 1 is the upper bound, so Count elements. For example, 3 cost centres fill
                        ' indices 0 to 2 as one multi-value key.
                        sord.objKeys(6).data = New String(dtbLFDNRUSER.Rows.Count - 1) {}
                        For i As Integer = 0 To (dtbLFDNRUSER.Rows.Count - 1)
                            '------------------------
                            sord.objKeys(6).data(i) = iBSLng(dtbLFDNRUSER.Rows(i).Item("KOSTENSTELLE")).ToString
                        Next
                    End If
                End If
                '------------------------
                If iBSInt(drwODBC.Item("KZ_UST")) = 0 OrElse iBSStr(drwODBC.Item("UST_BETRAG_EU")) = "" Then
                    ' With a tax flag of 0 or an empty UST_BETRAG_EU, the full BETRAG_EU counts as
                    ' net; otherwise net is BETRAG_EU minus UST_BETRAG_EU, e.g. 119.00 - 19.00 =
                    ' 100.00. N2 uses two decimals and the current culture's separators, and every
                    ' dot is removed. Under a culture that groups with dots, 1234.5 becomes
                    ' "1.234,50" and then "1234,50".
                    sValue = iBSDbl(drwODBC.Item("BETRAG_EU")).ToString("N2").Replace(".", "") 'Nettobetrag - dot raus!
                Else
                    sValue = (iBSDbl(drwODBC.Item("BETRAG_EU")) - iBSDbl(drwODBC.Item("UST_BETRAG_EU"))).ToString("N2").Replace(".", "") 'Nettobetrag - dot raus!
                End If
                sord.objKeys(8).data = {sValue}
                '------------------------
                sValue = iBSDbl(drwODBC.Item("BETRAG_EU")).ToString("N2").Replace(".", "") 'Betrag - dot raus!
                sord.objKeys(9).data = {sValue}
                '------------------------
                sValue = iBSDbl(drwODBC.Item("GLSL_UST_SATZ")).ToString 'MWST-Satz
                ' The rate uses the default ToString, so it has no grouping and no fixed number of
                ' decimals.
                sord.objKeys(10).data = {sValue}
                '------------------------
                sValue = iBSStr(drwODBC.Item("GLZB_BEZ")) 'Eilt
                sord.objKeys(11).data = {sValue}
                '------------------------
                sValue = iBSInt(drwODBC.Item("FIRMA")).ToString("000") 'Firmen-Nr
                sord.objKeys(12).data = {sValue}
                '------------------------
                sValue = iBSStr(drwODBC.Item("GLFIRMA_BEZ1")) 'Name Firma
                sord.objKeys(13).data = {sValue}
                '------------------------
                sDokPfadTXT = Path.GetDirectoryName(ue_DokumentenPfad) & "\" & Path.GetFileNameWithoutExtension(ue_DokumentenPfad) & ".TXT"
                If My.Computer.FileSystem.FileExists(sDokPfadTXT) = True Then
                    ' Carriage returns are removed before splitting on line feeds, so CRLF and LF
                    ' files yield the same lines.
                    Dim oTextFormatieren As String = My.Computer.FileSystem.ReadAllText(sDokPfadTXT).Replace(vbCr, "")
                    Dim sTextzeilen() As String = oTextFormatieren.Split(vbLf)
                    For i As Integer = 0 To sTextzeilen.Length - 1
                        If sTextzeilen(i).StartsWith("LSNR=") = True Then
                            '------------------------
                            Dim sLieferscheinNummern() As String = Mid(sTextzeilen(i), 6).Split(";")
                            If sLieferscheinNummern.Length = 1 Then 'Lieferschein
                                sValue = sLieferscheinNummern(0)
                                sord.objKeys(14).data = {sValue}
                            ElseIf sLieferscheinNummern.Length > 1 Then 'Lieferscheine
                                sord.objKeys(14).data = New String(sLieferscheinNummern.Length - 1) {}
                                For iLSNR As Integer = 0 To (sLieferscheinNummern.Length - 1)
                                    '------------------------
                                    sord.objKeys(14).data(iLSNR) = sLieferscheinNummern(iLSNR)
                                Next
                            End If
                        ElseIf sTextzeilen(i).StartsWith("PROJEKT_BEZ=") = True Then
                            ' Position 13 skips the twelve characters "PROJEKT_BEZ=". Field 7 is
                            ' set only here, so it keeps its createDoc value when no such line
                            ' exists; if several lines match, the last one wins.
                            sValue = Mid(sTextzeilen(i), 13) 'Projekt-Nr
                            sord.objKeys(7).data = {sValue}
                        End If
                    Next
                Else
                    ' An empty path records that no text file exists, so none is moved later.
                    sDokPfadTXT = ""
                End If
                '------------------------
                sDokPfadXML = Path.GetDirectoryName(ue_DokumentenPfad) & "\" & Path.GetFileNameWithoutExtension(ue_DokumentenPfad) & ".XML"
                ' Likewise, an empty XML path means no second version is uploaded and no XML file
                ' is moved.
                If My.Computer.FileSystem.FileExists(sDokPfadXML) = False Then
                    sDokPfadXML = ""
                End If
                '------------------------

                Dim iZaehler As Integer = 1
                ' iZaehler is the number of versions: 1 for the document alone, 2 when an XML file
                ' exists. It sizes docs with upper bound iZaehler - 1.
                If sDokPfadXML <> "" Then
                    iZaehler = iZaehler + 1
                End If

                Dim document As New Document
                document.docs = New EloixClient.IndexServer.DocVersion(iZaehler - 1) {}
                document.docs(0) = New EloixClient.IndexServer.DocVersion
                document.docs(0).pathId = sord.path
                ' Only the main document is marked as work version; the XML version gets its own
                ' extension and the comment "XRechnung".
                document.docs(0).workVersion = True
                document.docs(0).encryptionSet = sord.details.encryptionSet
                document.docs(0).ext = conn.GetFileExt(ue_DokumentenPfad)
                '---------------------
                If iZaehler = 2 Then
                    document.docs(1) = New EloixClient.IndexServer.DocVersion
                    document.docs(1).pathId = sord.path
                    document.docs(1).encryptionSet = sord.details.encryptionSet
                    document.docs(1).ext = conn.GetFileExt(sDokPfadXML)
                    document.docs(1).comment = "XRechnung"
                End If
                '---------------------
                document = conn.Ix.checkinDocBegin(document)
                ' Each file goes to the url checkinDocBegin returned for its array slot, so slot 0
                ' must stay the document and slot 1 the XML file.
                document.docs(0).uploadResult = conn.Upload(document.docs(0).url, ue_DokumentenPfad)
                '---------------------
                If iZaehler = 2 Then
                    document.docs(1).uploadResult = conn.Upload(document.docs(1).url, sDokPfadXML)
                End If
                '---------------------
                document = conn.Ix.checkinDocEnd(sord, SordC.mbAll, document, LockC.NO)
                '---------------------
                cmdODBC.Dispose()
                ' The connection is opened explicitly because ExecuteNonQuery, unlike Fill, needs
                ' an open connection; Finally closes it.
                cmdODBC = New OdbcCommand()
                cmdODBC.Connection = cnODBC
                cnODBC.Open()
                '------------------------
                cmdODBC.CommandText = "UPDATE FIBUCH SET TEXT2 = ? " & _
                                         "WHERE FIRMA = ? " & _
                                         "  AND JOURNAL_NR = ? " & _
                                         "  AND BELKR = ? " & _
                                         "  AND USER_NR = ? " & _
                                         "  AND LFD_NR_USER = ?"
                '-------------------------------
                cmdODBC.CommandType = CommandType.Text
                '-------------------------------
                cmdODBC.Parameters.Add("TEXT2", OdbcType.Char).Value = "DMS-" & document.objId
                ' TEXT2 gets "DMS-" followed by the object id set by checkinDocEnd, e.g. object id
                ' 5012 gives "DMS-5012". The key parameters follow in WHERE placeholder order.
                cmdODBC.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
                cmdODBC.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = ue_JOURNAL_NR
                cmdODBC.Parameters.Add("BELKR", OdbcType.Int).Value = ue_BELKR
                cmdODBC.Parameters.Add("USER_NR", OdbcType.Int).Value = ue_USER_NR
                cmdODBC.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = ue_LFD_NR_USER

                ' Only an update of exactly one row counts as success, and only then are the files
                ' moved.
                If cmdODBC.ExecuteNonQuery() = 1 Then
                    Try 'kann auch scheitern, wenn die Datei nicht verschoben werden kann
                        ' InStr returns 0 when "\InELO\" is absent, so a document already taken
                        ' from the InELO folder is not moved again.
                        If InStr(ue_DokumentenPfad, "\InELO\") = 0 Then
                            If My.Computer.FileSystem.DirectoryExists(System.IO.Path.GetDirectoryName(ue_DokumentenPfad) & "\" & "InELO") = False Then
                                My.Computer.FileSystem.CreateDirectory(System.IO.Path.GetDirectoryName(ue_DokumentenPfad) & "\" & "InELO")
                            End If
                            ' Each move overwrites a file of the same name in InELO. Any failure
                            ' here is swallowed by the inner Catch, so the method still returns
                            ' True once the row is updated.
                            My.Computer.FileSystem.MoveFile(ue_DokumentenPfad, System.IO.Path.GetDirectoryName(ue_DokumentenPfad) & "\" & "InELO\" & Path.GetFileName(ue_DokumentenPfad), True)
                            If sDokPfadTXT <> "" Then
                                My.Computer.FileSystem.MoveFile(sDokPfadTXT, System.IO.Path.GetDirectoryName(sDokPfadTXT) & "\" & "InELO\" & Path.GetFileName(sDokPfadTXT), True)
                            End If
                            If sDokPfadXML <> "" Then
                                My.Computer.FileSystem.MoveFile(sDokPfadXML, System.IO.Path.GetDirectoryName(sDokPfadXML) & "\" & "InELO\" & Path.GetFileName(sDokPfadXML), True)
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                    Return True
                Else
                    MessageBox.Show("Kann ELO-Referenz (ObjectId) nicht in Buchung schreiben " & "[" & ue_JOURNAL_NR.ToString("0000") & "-" & ue_BELKR.ToString("00") & "-" & ue_USER_NR.ToString("00") & "-" & ue_LFD_NR_USER.ToString("0000") & "-].", "ELOSoldevel_AusRng",
                      MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

            End If

        Catch ex As Exception

            Dim objFehl As Fehlermeldung
            ' Exceptions from the queries, the upload or the check-in all end here with False,
            ' including any raised after the document was checked in.
            objFehl = New Fehlermeldung(New StackTrace, ex, False)

            Return False

        Finally
            ' Finally runs on every exit, including the Return statements above. It disposes the
            ' ODBC objects, closes the connection only if it is still open, and logs out of the
            ' index server session.
            dtbODBC.Dispose()
            dtbLFDNRUSER.Dispose()
            If adpODBC IsNot Nothing Then
                adpODBC.Dispose()
            End If
            If cnODBC IsNot Nothing Then
                If cnODBC.State <> ConnectionState.Closed Then
                    cnODBC.Close()
                End If
                cnODBC.Dispose()
            End If
            If cmdODBC IsNot Nothing Then
                cmdODBC.Dispose()
            End If
            If conn IsNot Nothing Then
                conn.Logout()
                conn = Nothing
            End If
            If cFact IsNot Nothing Then
                cFact = Nothing
            End If

        End Try

        ' Reached when the customer code is not SOLDEVEL or the path is blank. Nothing is filed,
        ' and the caller still gets True.
        Return True

    End Function

#End Region 'Soldevel
End Module
