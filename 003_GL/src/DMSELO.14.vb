' Archives accounting documents in an ELO index server and looks up archived bank statements
' there, linking archive objects to booking records in an ODBC database. Each public function runs
' only when the configured customer code matches. Otherwise it returns a neutral result without
' touching the server. The two upload functions follow the same order: create a document from a
' mask template, fill its index keys from booking data, check in the file, then write "DMS-" plus
' the new object id back into the booking table. Every function opens its own index server session
' and logs it out in its Finally block.
Imports System.IO
Imports System.Data.Odbc
Imports EloixClient.IndexServer
Imports WinSCP
Imports iBSWindowsControls2.properties
Imports GL.DMSModul
Imports Infragistics.Win.UltraWinTree
Imports System.DirectoryServices.AccountManagement
Imports Newtonsoft.Json.Linq
Imports System.Web
Imports iBSWindowsControls2
Imports Newtonsoft
Imports iBSVariable

Partial Public Module DMSELO

    ''' <summary>
    ''' Finds one archived bank statement by account number, statement date and statement number,
    ''' and returns its object id. It returns -1 when the function is not enabled for this
    ''' installation, when nothing matches, or when the search finds more than one object.
    ''' </summary>
    Public Function EloPrivito_SucheTagesauszugIX(ue_KTO As Long, ue_DATUM As Date, ue_AUSZUG_NR As String) As Integer
        Dim ifac As IXConnFactory = Nothing
        Dim ix As IXConnection = Nothing
        Dim oExc As String = ""
        Dim id As Integer = -1
        Dim iStep As Integer = 0
        Try
            ' Both the customer code and a configured mask id are required. Without a mask id, the
            ' index search would not be tied to the statement document type.
            If GLDLLVar.KundenKuerzel <> "EDV-PRIVITO" OrElse GLDLLVar.ELO_Privito_TGA_Mask_Id = "" Then
                Return -1
            End If

            ifac = New IXConnFactory(GLDLLVar.ELO_IndexserverURL, "ELO-Privito", "1.0")
            ' Opens a session with the configured user and run-as account. The Finally block logs
            ' it out on every path, including the early returns below.
            ix = ifac.Create(GLDLLVar.ELO_Benutzer, GLDLLVar.ELO_Passwort, "HOEHNEix", GLDLLVar.ELO_RunAs)

            Dim fInfo = New EloixClient.IndexServer.FindInfo
            fInfo.findByIndex = New EloixClient.IndexServer.FindByIndex
            fInfo.findByIndex.maskId = GLDLLVar.ELO_Privito_TGA_Mask_Id
            ' The three search keys are ANDed as index-field criteria on the statement mask.
            Dim keys(3) As EloixClient.IndexServer.ObjKey

            keys(0) = New EloixClient.IndexServer.ObjKey
            keys(0).name = "TGAKONTONUMMER"
            keys(0).data = {ue_KTO.ToString}

            keys(1) = New EloixClient.IndexServer.ObjKey
            keys(1).name = "TGAASUSZUGVOM"
            ' The date is sent as text in day.month.year form, for example 05.03 with a four-digit
            ' year, so it has to be written the same way the date is stored in that index field.
            keys(1).data = {ue_DATUM.ToString("dd.MM.yyyy")}

            keys(2) = New EloixClient.IndexServer.ObjKey
            keys(2).name = "TGAAUSZUGNUMMER"
            keys(2).data = {ue_AUSZUG_NR}

            fInfo.findByIndex.objKeys = keys
            ' The minimal member set is enough here, because only the id of the hit is read.
            Dim sortSordZ As SordZ = SordC.mbMin
            ' At most 10 hits are requested. That is enough to tell a unique hit from an ambiguous
            ' one.
            Dim ergebnis As FindResult = CType(ix.Ix, EloixClient.IndexServer.IXServicePortIFAuth).findFirstSords(fInfo, 10, sortSordZ)
            ' Only a unique match is accepted. Zero hits or several hits both fall through to -1,
            ' so the caller never gets an arbitrary one of several statements.
            If ergebnis.sords.Length = 1 Then
                Return ergebnis.sords(0).id
            End If

            Return -1
        Catch ex As Exception
            MessageBox.Show(CStr(id))
            MessageBox.Show(ex.Message, "EloPrivito_SucheTagesauszugIX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If Not ix Is Nothing Then
                ix.Logout()
                ix = Nothing
            End If
            If Not ifac Is Nothing Then
                ifac = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Archives an outgoing invoice file for one booking, identified by company, journal, document
    ''' group, user and running number. It returns True when archiving succeeds or is not
    ''' applicable, and False when the file or booking is missing or any step throws.
    ''' </summary>
    Public Function ELORenbelio_AusRng_Dokument2ELO(ue_FIRMA As Integer, ue_JOURNAL_NR As Integer, ue_BELKR As Integer, ue_USER_NR As Integer,
                                                 ue_LFD_NR_USER As Integer, ue_DokumentenPfad As String) As Boolean

        Dim ifac As IXConnFactory = Nothing
        Dim ix As IXConnection = Nothing
        Dim cnnOdbc As OdbcConnection = Nothing
        Dim csmOdbc As OdbcCommand = Nothing
        Dim dadOdbc As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim lStr As String = ""
        Dim lBeleg As String = ""
        Dim ixKnoten As EloixClient.IndexServer.EditInfo
        Dim document As EloixClient.IndexServer.Document
        Dim ilow As Integer = 0
        Dim lNr_Kostenstelle As Integer = 0
        Dim lNr_Konto As Integer = 0
        Try
            ' A different customer code or a blank path counts as nothing to do and returns True.
            ' Only a missing file is reported as an error.
            If GLDLLVar.KundenKuerzel <> "RENBELIO" Then
                Return True
            ElseIf ue_DokumentenPfad.Trim = "" Then
                Return True
            Else
                If My.Computer.FileSystem.FileExists(ue_DokumentenPfad) = False Then     'überprüfen ob File vorhanden ist
                    MessageBox.Show("Kann Dokument nicht finden [" + ue_DokumentenPfad + "].", "ELORenbelio_AusRng_Dokument2ELO", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If

            ' The connection stays open until Finally, because the same connection is reused for
            ' the write-back update at the end.
            cnnOdbc = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
            cnnOdbc.Open()

            csmOdbc = New OdbcCommand
            csmOdbc.Connection = cnnOdbc
            ' ODBC binds "?" placeholders by position, not by name. The six parameters below must
            ' therefore be added in exactly the order the placeholders appear. The last two both
            ' receive the running number, so rows whose own or "PR" running number equals it are
            ' selected together.
            csmOdbc.CommandText = "SELECT FIBUCH.*, " &
                "RTRIM(GLADRES.NAME1) AS GLADRES_NAME1, " &
                "RTRIM(FISACH.BEZ) AS FISACH_BEZ, " &
                "RTRIM(DMS_BEZEICHNUNG) AS GLFIRMA_DMS_BEZEICHNUNG " &
                "FROM FIBUCH " &
                "LEFT JOIN FIPERS ON FIPERS.FIRMA = FIBUCH.FIRMA AND FIPERS.KTOA = FIBUCH.SA AND FIPERS.KTO = FIBUCH.KTO " &
                "LEFT JOIN GLADRES ON GLADRES.IDENT = FIPERS.IDENT_ADRESSE " &
                "LEFT JOIN FISACH ON FISACH.FIRMA = FIBUCH.FIRMA AND FISACH.KTO = FIBUCH.KTO " &
                "LEFT JOIN GLFIRMA ON GLFIRMA.FIRMA = FIBUCH.FIRMA " &
                "WHERE FIBUCH.FIRMA = ? " &
                " AND FIBUCH.JOURNAL_NR = ?" &
                " AND FIBUCH.BELKR = ?" &
                " AND FIBUCH.USER_NR = ?" &
                " AND (FIBUCH.LFD_NR_USER = ? OR FIBUCH.LFD_NR_USER_PR = ?) " &
                "ORDER BY FIBUCH.FIRMA, FIBUCH.JOURNAL_NR, FIBUCH.BELKR, FIBUCH.USER_NR, FIBUCH.LFD_NR_USER"
            csmOdbc.CommandType = CommandType.Text

            csmOdbc.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA
            csmOdbc.Parameters.Add("JOURNAL_NR", Odbc.OdbcType.Int).Value = ue_JOURNAL_NR
            csmOdbc.Parameters.Add("BELKR", Odbc.OdbcType.Int).Value = ue_BELKR
            csmOdbc.Parameters.Add("USER_NR", Odbc.OdbcType.Int).Value = ue_USER_NR
            csmOdbc.Parameters.Add("LFD_NR_USER", Odbc.OdbcType.Int).Value = ue_LFD_NR_USER
            csmOdbc.Parameters.Add("LFD_NR_USER_PR", Odbc.OdbcType.Int).Value = ue_LFD_NR_USER
            dadOdbc = New OdbcDataAdapter(csmOdbc)
            ' Several rows can come back for one booking. The ORDER BY makes row 0 the one with
            ' the lowest running number, and row 0 supplies all header index values.
            dadOdbc.Fill(dt)
            If dt.Rows.Count = 0 Then
                MessageBox.Show("Kann Buchung nicht finden [" + ue_DokumentenPfad + "].",
                                "ELORenbelio_AusRng_Dokument2ELO", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' The index server session is opened only after the booking is confirmed. A missing
            ' booking therefore never creates an empty archive entry.
            ifac = New IXConnFactory(GLDLLVar.ELO_IndexserverURL, "ELO-Renbelio", "1.0")
            ix = ifac.Create(GLDLLVar.ELO_Benutzer, GLDLLVar.ELO_Passwort, "KIESAix", GLDLLVar.ELO_RunAs)

            'neues Doc im_ELO anlegen
            ixKnoten = CType(ix.Ix, EloixClient.IndexServer.IXServicePortIFAuth).createDoc(GLDLLVar.ELO_Renbelio_AUSRNG_Ordner_Id,
                                                                                           GLDLLVar.ELO_Renbelio_AUSRNG_Mask_Id,
                                                                                           Nothing, EditInfoC.mbSordDocAtt)
            ' The sord comes from the mask template, and its objKeys are addressed by fixed
            ' position. The mask must expose at least 19 index lines, otherwise an index error
            ' lands in Catch and the function returns False.
            With ixKnoten.sord   'Indexzeilen übernehmen
                .name = IO.Path.GetFileNameWithoutExtension(ue_DokumentenPfad)
                .XDateIso = ZeitMarke().ToString("yyyyMMdd")
                lBeleg = iBSLng(dt.Rows(0)("BELEG")).ToString
                ' The archive name replaces the file-name default set just above. It is built from
                ' the four-digit year, "-AGRE-", the three-digit company and the document number.
                ' For example, company 7 and document 1234 give "<year>-AGRE-007-1234".
                .name = iBSInt(dt.Rows(0)("BUMO_JJJJ")).ToString("0000") + "-AGRE-" + iBSInt(dt.Rows(0)("FIRMA")).ToString("000") + "-" + lBeleg

                '1 Belegdatum
                lStr = iBSDate(dt.Rows(0)("DAT_BELEG")).ToString("dd.MM.yyyy")
                .objKeys(1).data = {lStr}

                '2 Konto
                lStr = iBSLng(dt.Rows(0)("KTO")).ToString
                .objKeys(2).data = {lStr}

                '3 Bezeichnung (Konto)
                lStr = iBSStr(dt.Rows(0)("GLADRES_NAME1"))
                .objKeys(3).data = {lStr}

                '4 Firma
                lStr = iBSInt(dt.Rows(0)("FIRMA")).ToString("000") + " " + iBSStr(dt.Rows(0)("GLFIRMA_DMS_BEZEICHNUNG"))
                .objKeys(4).data = {lStr}

                '5 IndexKategorie
                lStr = "02 Ausgangsrechnungen AGRE"
                .objKeys(5).data = {lStr}

                '6 Beleg-Nummer
                lStr = iBSLng(dt.Rows(0)("BELEG")).ToString
                .objKeys(6).data = {lStr}

                '17 Jahr-Datum-Beleg
                lStr = iBSInt(dt.Rows(0)("BUMO_JJJJ")).ToString("0000")
                .objKeys(17).data = {lStr}

                '18 Status
                lStr = "gebucht"
                .objKeys(18).data = {lStr}

                'bis 5 Konten
                For Each r As DataRow In dt.Rows
                    If iBSInt(r("KZ_GBU")) = 1 Then
                        ilow += 1
                        ' Slot pairs by hit count: first (0, 11), second (7, 12), third (9, 13),
                        ' fourth (8, 14), fifth (10, 15). The cost-centre indices are not in
                        ' ascending order, so the pairing must be kept as written.
                        Select Case ilow
                            Case 1
                                lNr_Kostenstelle = 0
                                lNr_Konto = 11

                            Case 2
                                lNr_Kostenstelle = 7
                                lNr_Konto = 12

                            Case 3
                                lNr_Kostenstelle = 9
                                lNr_Konto = 13

                            Case 4
                                lNr_Kostenstelle = 8
                                lNr_Konto = 14

                            Case 5
                                lNr_Kostenstelle = 10
                                lNr_Konto = 15

                            ' A sixth flagged row ends the loop. Further contra accounts are not
                            ' archived, but the document is still checked in.
                            Case Else
                                Exit For
                        End Select

                        lStr = iBSLng(r("KOSTENSTELLE")).ToString  'Kostenstelle
                        ' Each flagged row overwrites only its own pair, so earlier slots stay
                        ' untouched.
                        .objKeys(lNr_Kostenstelle).data = {lStr}

                        lStr = iBSLng(r("KTO")).ToString + " " + iBSStr(r("FISACH_BEZ"))  'Sachkonto
                        .objKeys(lNr_Konto).data = {lStr}
                    End If
                Next

                'document zusammesetzen
                document = New EloixClient.IndexServer.Document
                ' Check-in is a three-step protocol. checkinDocBegin returns the upload URL in
                ' docs(0).url, Upload sends the file there, and checkinDocEnd stores the sord
                ' together with the uploaded version. The steps cannot be reordered, because the
                ' URL exists only after the first call. The path and encryption set must be copied
                ' from the sord for the server to accept the version.
                document.docs = {New EloixClient.IndexServer.DocVersion}
                document.docs(0).pathId = .path
                document.docs(0).encryptionSet = .details.encryptionSet       'needed for checkin document
                document.docs(0).ext = ix.GetFileExt(ue_DokumentenPfad)
                'document checkin begin - retrieve url pointing to upload location
                document = CType(ix.Ix, EloixClient.IndexServer.IXServicePortIFAuth).checkinDocBegin(document)
                'document upload: document.docs[0].url is returned by checkinDocBegin
                document.docs(0).uploadResult = ix.Upload(document.docs(0).url, ue_DokumentenPfad)
                'complete checkin
                document = CType(ix.Ix, EloixClient.IndexServer.IXServicePortIFAuth).checkinDocEnd(ixKnoten.sord, SordC.mbAll, document, LockC.NO)

                'ELO_ID in FIBUCH zurückschreiben
                csmOdbc = New OdbcCommand
                ' A new command replaces the select command on the same open connection. Only this
                ' last command object is disposed in Finally.
                csmOdbc.Connection = cnnOdbc
                csmOdbc.CommandText = "UPDATE FIBUCH " &
                    "SET TEXT2 = ? " &
                    "WHERE FIRMA = ? " &
                    "  AND JOURNAL_NR = ? " &
                    "  AND BELKR = ? " &
                    "  AND USER_NR = ? " &
                    "  AND (LFD_NR_USER = ? OR LFD_NR_USER_PR = ?)"
                csmOdbc.CommandType = CommandType.Text
                ' Positional binding applies here too. The archive reference is the first
                ' placeholder, and the key values follow in WHERE order.
                csmOdbc.Parameters.Add("IDENT_ARCHIV", Odbc.OdbcType.Char).Value = "DMS-" & document.objId
                ' The key values are taken from row 0, and LFD_NR_USER is bound twice. So every
                ' row whose own or "PR" running number equals row 0's running number gets the same
                ' archive reference.
                csmOdbc.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSInt(dt.Rows(0)("FIRMA"))
                csmOdbc.Parameters.Add("JOURNAL_NR", Odbc.OdbcType.Int).Value = iBSLng(dt.Rows(0)("JOURNAL_NR"))
                csmOdbc.Parameters.Add("BELKR", Odbc.OdbcType.Int).Value = iBSLng(dt.Rows(0)("BELKR"))
                csmOdbc.Parameters.Add("USER_NR", Odbc.OdbcType.Int).Value = iBSLng(dt.Rows(0)("USER_NR"))
                csmOdbc.Parameters.Add("LFD_NR_USER", Odbc.OdbcType.Int).Value = iBSLng(dt.Rows(0)("LFD_NR_USER"))
                csmOdbc.Parameters.Add("LFD_NR_USER_PR", Odbc.OdbcType.Int).Value = iBSLng(dt.Rows(0)("LFD_NR_USER"))
                csmOdbc.ExecuteScalar()
            End With

            Return True
        Catch ex As Exception
            ' Errors are passed to the shared error-report class with the current stack trace and
            ' turned into a False result.
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Return False         'Fehler
        Finally
            ' Finally closes the connection only if it is still open, then disposes it. It also
            ' disposes the last command and logs out the index server session, whatever path was
            ' taken.
            dt.Dispose()
            If Not cnnOdbc Is Nothing Then
                If cnnOdbc.State <> ConnectionState.Closed Then cnnOdbc.Close()
                cnnOdbc.Dispose()
            End If
            If Not csmOdbc Is Nothing Then
                csmOdbc.Dispose()
            End If
            If Not ix Is Nothing Then
                ix.Logout()
                ix = Nothing
            End If
            If Not ifac Is Nothing Then
                ifac = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Archives an incoming invoice file using booking data the caller has already loaded. Only row
    ''' 0 of the table is read, and it must contain BELEG, BUMO_JJJJ, FIRMA, DAT_BELEG and ID.
    ''' Return values follow the same rules as the outgoing-invoice upload.
    ''' </summary>
    Public Function ELORenbelio_EinRng_Dokument2ELO(ue_dtFIRECHBU As DataTable, ue_DokumentenPfad As String) As Boolean
        Dim ifac As IXConnFactory = Nothing
        Dim ix As IXConnection = Nothing
        Dim cnnOdbc As OdbcConnection = Nothing
        Dim csmOdbc As OdbcCommand = Nothing
        Dim lStr As String = ""
        Dim lBeleg As String = ""
        Dim ixKnoten As EloixClient.IndexServer.EditInfo
        Dim document As EloixClient.IndexServer.Document
        Try
            ' A different customer code or a blank path returns True without any server or
            ' database access.
            If GLDLLVar.KundenKuerzel <> "RENBELIO" Then
                Return True
            ElseIf ue_DokumentenPfad.Trim = "" Then
                Return True
            Else
                If My.Computer.FileSystem.FileExists(ue_DokumentenPfad) = False Then     'überprüfen ob File vorhanden ist
                    MessageBox.Show("Kann Dokument nicht finden [" + ue_DokumentenPfad + "].", "ELORenbelio_EinRng_Dokument2ELO", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If

            ' Here the index server session is opened before any database access, because the
            ' booking row arrives from the caller.
            ifac = New IXConnFactory(GLDLLVar.ELO_IndexserverURL, "ELO-Renbelio", "1.0")
            ix = ifac.Create(GLDLLVar.ELO_Benutzer, GLDLLVar.ELO_Passwort, "KIESAix", GLDLLVar.ELO_RunAs)

            'neues Doc im_ELO anlegen
            ixKnoten = CType(ix.Ix, EloixClient.IndexServer.IXServicePortIFAuth).createDoc(GLDLLVar.ELO_Renbelio_EINRNG_Ordner_Id,
                                                                                           GLDLLVar.ELO_Renbelio_EINRNG_Mask_Id,
                                                                                           Nothing, EditInfoC.mbSordDocAtt)
            ' Same template handling as for outgoing invoices, but with the incoming-invoice
            ' folder and mask. The fixed key positions up to 18 must exist in that mask.
            With ixKnoten.sord   'Indexzeilen übernehmen
                .name = IO.Path.GetFileNameWithoutExtension(ue_DokumentenPfad)
                .XDateIso = ZeitMarke().ToString("yyyyMMdd")
                ' Document numbers up to 9999 are padded to four digits, and larger numbers are
                ' used as they are. For example, 42 becomes "0042", while 12345 stays "12345". The
                ' padded value is used both in the name and in key 6.
                If iBSLng(ue_dtFIRECHBU.Rows(0)("BELEG")) <= 9999 Then
                    lBeleg = iBSLng(ue_dtFIRECHBU.Rows(0)("BELEG")).ToString("0000")
                Else
                    lBeleg = iBSLng(ue_dtFIRECHBU.Rows(0)("BELEG")).ToString
                End If
                .name = iBSInt(ue_dtFIRECHBU.Rows(0)("BUMO_JJJJ")).ToString("0000") + "-EGRE-" + iBSInt(ue_dtFIRECHBU.Rows(0)("FIRMA")).ToString("000") + "-" + lBeleg

                '1 Belegdatum
                lStr = iBSDate(ue_dtFIRECHBU.Rows(0)("DAT_BELEG")).ToString("dd.MM.yyyy")
                .objKeys(1).data = {lStr}

                '4 Firma
                cnnOdbc = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
                ' The connection is opened only here, to look up the company's DMS label. It stays
                ' open for the write-back update after check-in.
                cnnOdbc.Open()

                csmOdbc = New Odbc.OdbcCommand
                csmOdbc.Connection = cnnOdbc
                ' ExecuteScalar reads the first column of the first row. The result goes through
                ' iBSStr before it is joined to the padded company number.
                csmOdbc.CommandText = "SELECT RTRIM(DMS_BEZEICHNUNG) " &
                    "FROM GLFIRMA " &
                    "WHERE FIRMA = ?"
                csmOdbc.CommandType = CommandType.Text
                csmOdbc.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSInt(ue_dtFIRECHBU.Rows(0)("FIRMA"))
                Dim lFIRMA_DMS_BEZEICHNUNG As String = iBSStr(csmOdbc.ExecuteScalar())
                ' This command is disposed right after use. The variable is then reused for the
                ' update, and Finally disposes that second command.
                csmOdbc.Dispose()

                lStr = iBSInt(ue_dtFIRECHBU.Rows(0)("FIRMA")).ToString("000") + " " + lFIRMA_DMS_BEZEICHNUNG
                .objKeys(4).data = {lStr}

                '5 IndexKategorie
                lStr = "01 Eingangsrechnungen EGRE"
                .objKeys(5).data = {lStr}

                '6 Beleg-Nummer
                lStr = lBeleg
                ' Key 6 gets the padded document number, unlike the outgoing path, which writes
                ' the unpadded value.
                .objKeys(6).data = {lStr}

                '17 Jahr-Datum-Beleg
                lStr = iBSInt(ue_dtFIRECHBU.Rows(0)("BUMO_JJJJ")).ToString("0000")
                .objKeys(17).data = {lStr}

                '18 Status
                lStr = "erfasst"
                .objKeys(18).data = {lStr}

                'document zusammesetzen
                document = New EloixClient.IndexServer.Document
                ' Uses the same begin, upload, end check-in order as for outgoing invoices, and
                ' the encryption set is copied for the same reason.
                document.docs = {New EloixClient.IndexServer.DocVersion}
                document.docs(0).pathId = .path
                document.docs(0).encryptionSet = .details.encryptionSet       'needed for checkin document
                document.docs(0).ext = ix.GetFileExt(ue_DokumentenPfad)
                'document checkin begin - retrieve url pointing to upload location
                document = CType(ix.Ix, EloixClient.IndexServer.IXServicePortIFAuth).checkinDocBegin(document)
                'document upload: document.docs[0].url is returned by checkinDocBegin
                document.docs(0).uploadResult = ix.Upload(document.docs(0).url, ue_DokumentenPfad)
                'complete checkin
                document = CType(ix.Ix, EloixClient.IndexServer.IXServicePortIFAuth).checkinDocEnd(ixKnoten.sord, SordC.mbAll, document, LockC.NO)

                'ELO_ID in FIRECHBU zurückschreiben
                csmOdbc = New OdbcCommand
                csmOdbc.Connection = cnnOdbc
                ' The archive reference is written to exactly one booking row, selected by company
                ' and the caller's row ID. Placeholders are again bound in the order the
                ' parameters are added.
                csmOdbc.CommandText = "UPDATE FIRECHBU " &
                    "SET IDENT_ARCHIV = ? " &
                    "WHERE FIRMA = ? " &
                    "  AND ID = ?"
                csmOdbc.CommandType = CommandType.Text
                csmOdbc.Parameters.Add("IDENT_ARCHIV", Odbc.OdbcType.VarChar).Value = "DMS-" & document.objId
                csmOdbc.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSInt(ue_dtFIRECHBU.Rows(0)("FIRMA"))
                csmOdbc.Parameters.Add("ID", Odbc.OdbcType.Int).Value = iBSLng(ue_dtFIRECHBU.Rows(0)("ID"))
                csmOdbc.ExecuteScalar()
            End With

            Return True
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Return False         'Fehler
        Finally
            ' Finally releases the connection, the remaining command and the index server session
            ' on every path.
            If Not cnnOdbc Is Nothing Then
                If cnnOdbc.State <> ConnectionState.Closed Then cnnOdbc.Close()
                cnnOdbc.Dispose()
            End If
            If Not csmOdbc Is Nothing Then
                csmOdbc.Dispose()
            End If
            If Not ix Is Nothing Then
                ix.Logout()
                ix = Nothing
            End If
            If Not ifac Is Nothing Then
                ifac = Nothing
            End If
        End Try
    End Function

End Module
