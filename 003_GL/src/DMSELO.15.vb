' Pushes posting data from the ODBC database and report data from memory into an ELO index server
' through the EloixClient API, and uploads generated documents there. Each function first checks
' the configured customer short name and other settings and exits early when they do not apply. It
' then opens its own index server connection, edits or creates an object (Sord), checks it back
' in, and logs out in its Finally block. The functions share no connection or state; every setting
' comes from iBSVariable.GLDLLVar. Each returns a Boolean, and any exception is passed to
' Fehlermeldung and turns into False.
Imports System.IO
Imports System.Net
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Module DMSELO

    ''' <summary>
    ''' Reads a booked posting from FIBUCH, checks out the incoming-invoice object whose id is
    ''' stored in TEXT2 of the first row, and rewrites its name and index fields from the posting.
    ''' It fills up to five cost center/account stamp slots, checks the object in, and can also
    ''' relink it to the booked folder and place a note. Returns False only when no posting row is
    ''' found or an exception occurs; every other exit, including an object with another mask,
    ''' returns True.
    ''' </summary>
    Function ELORenbelio_EinRng_FIRECHBU2FIBUCH(ue_FIRMA As Integer, ue_JOURNAL_NR As Integer, ue_BELKR As Integer, ue_USER_NR As Integer, ue_LFD_NR_USER As Integer) As Boolean
        Dim ELO_Renbelio_IXConnFactory_EINRNG As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim ELO_Renbelio_IXConnection_EINRNG As EloixClient.IndexServer.IXConnection = Nothing
        Dim GLDbConn As OdbcConnection = Nothing
        Dim FIBUCHDbCmd As OdbcCommand = Nothing
        Dim FIBUCHDbDataAdapter As OdbcDataAdapter = Nothing
        Dim FIBUCHDbDataTable As New DataTable
        Dim FIBUCHDbDataRow As DataRow = Nothing
        Dim ELOVorgangsnummer As String = ""
        Dim DisplayString As String = ""
        Dim WertString As String = ""
        Dim BelegString As String = ""
        Dim KZGBUanz As Integer = 0
        Dim ELO_ObjId_Stempel_Kst As Integer = 0
        Dim ELO_ObjId_Stempel_Kto As Integer = 0

        Try

            ' Any of these three conditions skips all ELO work and reports success: another
            ' customer, no index server URL, or a company of zero or below.
            If iBSVariable.GLDLLVar.KundenKuerzel <> "RENBELIO" OrElse iBSVariable.GLDLLVar.ELO_IndexserverURL = "" OrElse ue_FIRMA <= 0 Then
                ELORenbelio_EinRng_FIRECHBU2FIBUCH = True
                Exit Function
            End If

            ' A journal number of zero or below also counts as nothing to do rather than an error.
            If ue_JOURNAL_NR <= 0 Then
                ELORenbelio_EinRng_FIRECHBU2FIBUCH = True
                Exit Function
            End If

            GLDbConn = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)

            FIBUCHDbCmd = New OdbcCommand

            FIBUCHDbCmd.Connection = GLDbConn
            ' Selects every row whose LFD_NR_USER or LFD_NR_USER_PR equals the given running
            ' number. The joins are LEFT, so a missing company, personal account, address or
            ' ledger account leaves the joined columns NULL instead of dropping the row.
            FIBUCHDbCmd.CommandText = "SELECT FIBUCH.*," &
                                             " RTRIM(DMS_BEZEICHNUNG) AS GLFIRMA_DMS_BEZEICHNUNG," &
                                             " RTRIM(GLADRES.NAME1) AS GLADRES_NAME1," &
                                             " RTRIM(FISACH.BEZ) AS FISACH_BEZ" &
                                             " FROM FIBUCH" &
                                             " LEFT JOIN GLFIRMA ON GLFIRMA.FIRMA = FIBUCH.FIRMA" &
                                             " LEFT JOIN FIPERS ON FIPERS.FIRMA = FIBUCH.FIRMA AND FIPERS.KTOA = FIBUCH.SA AND FIPERS.KTO = FIBUCH.KTO" &
                                             " LEFT JOIN GLADRES ON GLADRES.IDENT = FIPERS.IDENT_ADRESSE" &
                                             " LEFT JOIN FISACH ON FISACH.FIRMA = FIBUCH.FIRMA AND FISACH.KTO = FIBUCH.KTO" &
                                             " WHERE FIBUCH.FIRMA = ?" &
                                             "   AND FIBUCH.JOURNAL_NR = ?" &
                                             "   AND FIBUCH.BELKR = ?" &
                                             "   AND FIBUCH.USER_NR = ?" &
                                             "   AND (FIBUCH.LFD_NR_USER = ? OR FIBUCH.LFD_NR_USER_PR = ?)" &
                                             " ORDER BY LFD_NR_USER ASC"
            FIBUCHDbCmd.CommandType = CommandType.Text
            ' ODBC binds the ? markers by position, not by parameter name, so these six Add calls
            ' must stay in the order of the markers in the WHERE clause. The running number is
            ' bound twice because it fills both markers of the OR.
            FIBUCHDbCmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            FIBUCHDbCmd.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = ue_JOURNAL_NR
            FIBUCHDbCmd.Parameters.Add("BELKR", OdbcType.Int).Value = ue_BELKR
            FIBUCHDbCmd.Parameters.Add("USER_NR", OdbcType.Int).Value = ue_USER_NR
            FIBUCHDbCmd.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = ue_LFD_NR_USER
            FIBUCHDbCmd.Parameters.Add("LFD_NR_USER_PR", OdbcType.Int).Value = ue_LFD_NR_USER

            FIBUCHDbDataAdapter = New OdbcDataAdapter(FIBUCHDbCmd)
            ' Fill opens the still-closed connection itself and closes it again afterward, so no
            ' explicit Open is needed.
            FIBUCHDbDataAdapter.Fill(FIBUCHDbDataTable)
            If FIBUCHDbDataTable.Rows.Count < 1 Then
                ' The key is shown as journal-BELKR-user-running number; for example 12, 3, 4, 56
                ' becomes [0012-03-04-0056].
                MessageBox.Show("Kann Buchung nicht finden [" & ue_JOURNAL_NR.ToString("0000") & "-" & ue_BELKR.ToString("00") & "-" & ue_USER_NR.ToString("00") & "-" & ue_LFD_NR_USER.ToString("0000") & "].", "ELORenbelio_EinRng_FIRECHBU2FIBUCH", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ELORenbelio_EinRng_FIRECHBU2FIBUCH = False
                Exit Function
            End If

            ' Mid is 1-based, so the object id is everything from the fifth character of TEXT2 on,
            ' with trailing blanks cut; "abcd4711   " yields "4711". This string is the object id
            ' used for checkout, refSord and the note.
            ELOVorgangsnummer = Mid(iBSStr(FIBUCHDbDataTable.Rows(0).Item("TEXT2")), 5).TrimEnd()

            ELO_Renbelio_IXConnFactory_EINRNG = New EloixClient.IndexServer.IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL, "ELO-Renbelio", "1.0")
            ' Logs in with the configured user, password and run-as settings. From here on,
            ' Finally logs the connection out on every path.
            ELO_Renbelio_IXConnection_EINRNG = ELO_Renbelio_IXConnFactory_EINRNG.Create(iBSVariable.GLDLLVar.ELO_Benutzer, iBSVariable.GLDLLVar.ELO_Passwort, "KIESAix", iBSVariable.GLDLLVar.ELO_RunAs)

            ' Checks out only the Sord data and takes no lock; the checkin below also passes
            ' LockC.NO.
            Dim eiEinRng As EloixClient.IndexServer.EditInfo = ELO_Renbelio_IXConnection_EINRNG.Ix.checkoutSord(ELOVorgangsnummer, EloixClient.IndexServer.EditInfoC.mbSord, EloixClient.IndexServer.LockC.NO)
            Dim sordEinRng As EloixClient.IndexServer.Sord = eiEinRng.sord

            ' An object with another mask is left unchanged; the function only shows a message and
            ' still returns True.
            If sordEinRng.mask <> iBSVariable.GLDLLVar.ELO_Renbelio_EINRNG_Mask_Id Then
                MessageBox.Show("Keine Eingangsrechnung.", "ELORenbelio_EinRng_FIRECHBU2FIBUCH", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ELORenbelio_EinRng_FIRECHBU2FIBUCH = True
                Exit Function
            End If

            ' Document numbers up to 9999 are padded to four digits (42 becomes "0042"); larger
            ' ones are written as they are (12345 stays "12345").
            If iBSLng(FIBUCHDbDataTable.Rows(0).Item("BELEG")) <= 9999 Then
                BelegString = iBSLng(FIBUCHDbDataTable.Rows(0).Item("BELEG")).ToString("0000")
            Else
                BelegString = iBSLng(FIBUCHDbDataTable.Rows(0).Item("BELEG")).ToString
            End If
            ' The name is year-EGRE-company-document number; company 7 and document 42 give
            ' "<four-digit year>-EGRE-007-0042". All header values come from row 0, which the
            ' ORDER BY makes the row with the lowest LFD_NR_USER.
            sordEinRng.name = iBSInt(FIBUCHDbDataTable.Rows(0).Item("BUMO_JJJJ")).ToString("0000") & "-EGRE-" & iBSInt(FIBUCHDbDataTable.Rows(0).Item("FIRMA")).ToString("000") & "-" & BelegString

            WertString = iBSDate(FIBUCHDbDataTable.Rows(0).Item("DAT_BELEG")).ToString("dd.MM.yyyy")
            ' Index fields are addressed by their position in objKeys, not by name, so these
            ' numbers must match the layout the mask gives the Sord. Each value is written as a
            ' one-element array.
            sordEinRng.objKeys(1).data = {WertString}

            WertString = iBSLng(FIBUCHDbDataTable.Rows(0).Item("KTO")).ToString
            sordEinRng.objKeys(2).data = {WertString}

            WertString = iBSStr(FIBUCHDbDataTable.Rows(0).Item("GLADRES_NAME1"))
            sordEinRng.objKeys(3).data = {WertString}

            WertString = iBSInt(FIBUCHDbDataTable.Rows(0).Item("FIRMA")).ToString("000") & " " & iBSStr(FIBUCHDbDataTable.Rows(0).Item("GLFIRMA_DMS_BEZEICHNUNG"))
            sordEinRng.objKeys(4).data = {WertString}

            ' The document type here and the status text below are fixed literals, not read from
            ' the posting.
            WertString = "01 Eingangsrechnungen EGRE"
            sordEinRng.objKeys(5).data = {WertString}

            WertString = BelegString
            sordEinRng.objKeys(6).data = {WertString}

            WertString = iBSInt(FIBUCHDbDataTable.Rows(0).Item("BUMO_JJJJ")).ToString("0000")
            sordEinRng.objKeys(17).data = {WertString}

            WertString = "gebucht"
            sordEinRng.objKeys(18).data = {WertString}

            ' Walks the rows in LFD_NR_USER order. Each row with KZ_GBU = 1 fills the next pair of
            ' stamp fields with its cost center and account, and the counter picks the pair; the
            ' third flagged row, for example, writes to positions 9 and 12. A sixth flagged row
            ' leaves the loop, so at most five pairs are written. Rows with other KZ_GBU values do
            ' not advance the counter.
            For Each FIBUCHDbDataRow In FIBUCHDbDataTable.Rows
                If iBSInt(FIBUCHDbDataRow.Item("KZ_GBU")) = 1 Then
                    KZGBUanz += 1
                    Select Case KZGBUanz
                        Case 1
                            ELO_ObjId_Stempel_Kst = 0
                            ELO_ObjId_Stempel_Kto = 11
                        Case 2
                            ELO_ObjId_Stempel_Kst = 7
                            ELO_ObjId_Stempel_Kto = 13
                        Case 3
                            ELO_ObjId_Stempel_Kst = 9
                            ELO_ObjId_Stempel_Kto = 12
                        Case 4
                            ELO_ObjId_Stempel_Kst = 8
                            ELO_ObjId_Stempel_Kto = 14
                        Case 5
                            ELO_ObjId_Stempel_Kst = 10
                            ELO_ObjId_Stempel_Kto = 15
                        Case Else
                            Exit For
                    End Select

                    WertString = iBSLng(FIBUCHDbDataRow.Item("KOSTENSTELLE")).ToString
                    sordEinRng.objKeys(ELO_ObjId_Stempel_Kst).data = {WertString}

                    ' The account field is the account number and the ledger description separated
                    ' by a blank; account 4711 with description X gives "4711 X".
                    WertString = iBSLng(FIBUCHDbDataRow.Item("KTO")).ToString & " " & iBSStr(FIBUCHDbDataRow.Item("FISACH_BEZ"))
                    sordEinRng.objKeys(ELO_ObjId_Stempel_Kto).data = {WertString}
                End If
            Next

            ' Writes all Sord members back. If the folder or note step below fails, the function
            ' returns False even though the Sord is already saved.
            ELO_Renbelio_IXConnection_EINRNG.Ix.checkinSord(sordEinRng, EloixClient.IndexServer.SordC.mbAll, EloixClient.IndexServer.LockC.NO)

            ' Runs only when a booked-folder id is configured. refSord is given the configured
            ' source folder, that booked folder and the object id, placing the object under the
            ' booked folder.
            If iBSVariable.GLDLLVar.ELO_Renbelio_EINRNG_Ordner_Id_gebucht <> "" Then
                ELO_Renbelio_IXConnection_EINRNG.Ix.refSord(iBSVariable.GLDLLVar.ELO_Renbelio_EINRNG_Ordner_Id, iBSVariable.GLDLLVar.ELO_Renbelio_EINRNG_Ordner_Id_gebucht, ELOVorgangsnummer, -1)
            End If

            If iBSVariable.GLDLLVar.ELO_Renbelio_StempelFIRECHBU2FIBUCH <> "" Then
                ' Builds a note for the object from the configured stamp setting. It replaces the
                ' #text# placeholder with the new Sord name, sets the configured X and Y position,
                ' and checks the note in.
                Dim ELONote As EloixClient.IndexServer.Note = ELO_Renbelio_IXConnection_EINRNG.Ix.createNote2(ELOVorgangsnummer, 17, iBSVariable.GLDLLVar.ELO_Renbelio_StempelFIRECHBU2FIBUCH)
                Dim tx As EloixClient.IndexServer.NoteText = ELONote.noteText
                tx.text = tx.text.Replace("#text#", sordEinRng.name)
                ELONote.noteText = tx
                ELONote.XPos = iBSVariable.GLDLLVar.ELO_Renbelio_StempelFIRECHBU2FIBUCH_X
                ELONote.YPos = iBSVariable.GLDLLVar.ELO_Kiesae_StempelFIRECHBU2FIBUCH_Y
                ELO_Renbelio_IXConnection_EINRNG.Ix.checkinNotes(ELOVorgangsnummer, New EloixClient.IndexServer.Note() {ELONote}, EloixClient.IndexServer.NoteC.mbAll, EloixClient.IndexServer.LockC.NO)
            End If

            ELORenbelio_EinRng_FIRECHBU2FIBUCH = True
            Exit Function
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace(), ex)
            ELORenbelio_EinRng_FIRECHBU2FIBUCH = False
        Finally
            ' Runs on every exit, including the early Exit Function paths. Each object is released
            ' only if it was created, and the ELO connection is logged out before its reference is
            ' dropped.
            FIBUCHDbDataTable.Dispose()

            If FIBUCHDbDataAdapter IsNot Nothing Then
                FIBUCHDbDataAdapter.Dispose()
            End If

            If FIBUCHDbCmd IsNot Nothing Then
                FIBUCHDbCmd.Dispose()
            End If

            If GLDbConn IsNot Nothing Then
                If GLDbConn.State <> ConnectionState.Closed Then
                    GLDbConn.Close()
                End If

                GLDbConn.Dispose()
            End If

            If ELO_Renbelio_IXConnection_EINRNG IsNot Nothing Then
                ELO_Renbelio_IXConnection_EINRNG.Logout()
                ELO_Renbelio_IXConnection_EINRNG = Nothing
            End If

            If ELO_Renbelio_IXConnFactory_EINRNG IsNot Nothing Then
                ELO_Renbelio_IXConnFactory_EINRNG = Nothing
            End If
        End Try
    End Function


    ''' <summary>
    ''' Asks an HTTP endpoint to create a folder structure for the site with cost center ue_KST and
    ''' reads the new folder id from the reply into ue_OrdnerId. It then writes the site texts and
    ''' the cost center into that ELO folder. ue_OrdnerId stays -1 unless the reply gives a positive
    ''' id, and keeps that id even if later steps fail. Returns False for another customer, a
    ''' missing request URL, a missing site row, an id of 1 or less, or an exception. Returns True
    ''' after the checkin, and also when the folder has another mask.
    ''' </summary>
    Function ELOMellavio_Baustelle(ue_FIRMA As Integer, ue_KST As Long, ByRef ue_OrdnerId As Integer) As Boolean
        Dim BBKSTKDbCmd As OdbcCommand = Nothing
        Dim BBKSTKDbDataAdapter As OdbcDataAdapter = Nothing
        Dim HTTPrequest As HttpWebRequest = Nothing
        Dim HTTPresponse As HttpWebResponse = Nothing
        Dim HTTPstream As StreamReader = Nothing

        Dim ELO_Mellavio_IXConnFactory_BAUST As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim ELO_Mellavio_IXConnection_BAUST As EloixClient.IndexServer.IXConnection = Nothing
        Dim ELOOrdnerId As String = ""
        Dim WertString As String = ""

        Try
            ' Set before any check, so every early exit leaves -1 in the ByRef argument.
            ue_OrdnerId = -1
            ' Unlike the other functions, a non-matching customer returns False here.
            If iBSVariable.GLDLLVar.KundenKuerzel <> "MELLAVIO" OrElse iBSVariable.GLDLLVar.ELO_HTTPrequest = "" Then
                ELOMellavio_Baustelle = False
                Exit Function
            End If

            Dim BBKSTKrow As DataRow = DBZugriff.GetBBKSTK_1ROW(ue_FIRMA, ue_KST)
            If BBKSTKrow Is Nothing Then
                MessageBox.Show("Baustellensatz kann nicht gelesen werden!", "ELOMellavio_Baustelle", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ELOMellavio_Baustelle = False
                Exit Function
            End If

            ' param3 is the cost center and TEXT3 of the site row, joined by a semicolon. Only
            ' TEXT3 is URL-escaped, after its trailing blanks are trimmed; cost center 1234 and
            ' "Hall A" give param3=1234;Hall%20A.
            Dim ELORequest As String = iBSVariable.GLDLLVar.ELO_HTTPrequest & "\?cmd=get" &
                                                                    "&name=direct_IBSELO" &
                                                                    "&param1=1" &
                                                                    "&param2=createBAstruct" &
                                                                    "&param3=" & ue_KST.ToString & ";" & System.Uri.EscapeDataString(iBSStr(BBKSTKrow.Item("TEXT3")).TrimEnd)
            HTTPrequest = HttpWebRequest.Create(ELORequest)
            ' GetResponse throws for HTTP error statuses, and the Catch turns that into False.
            HTTPresponse = HTTPrequest.GetResponse()

            HTTPstream = New StreamReader(HTTPresponse.GetResponseStream())
            Dim txtResponse As String = HTTPstream.ReadToEnd()
            ' The reply is split on semicolons and only the first field is used; a reply of
            ' "5123;x" yields folder id 5123.
            Dim ELOresult() As String = txtResponse.Split(";"c)
            If ELOresult.Length >= 1 AndAlso iBSInt(ELOresult(0)) > 0 Then
                ue_OrdnerId = iBSInt(ELOresult(0))
            End If
            ' This also rejects an id of 1, as well as the -1 left when the first field was not
            ' positive.
            If ue_OrdnerId <= 1 Then
                MessageBox.Show("Ordner wurde nicht angelegt!", "ELOMellavio_Baustelle", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ELOMellavio_Baustelle = False
                Exit Function
            End If

            ELO_Mellavio_IXConnFactory_BAUST = New EloixClient.IndexServer.IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL, "ELO-Mellavio", "1.0")
            ELO_Mellavio_IXConnection_BAUST = ELO_Mellavio_IXConnFactory_BAUST.Create(iBSVariable.GLDLLVar.ELO_Benutzer, iBSVariable.GLDLLVar.ELO_Passwort, "MAYERix", iBSVariable.GLDLLVar.ELO_RunAs)
            ' The numeric folder id is passed as a string object id, and the folder is checked out
            ' without a lock.
            Dim eiBaust As EloixClient.IndexServer.EditInfo = ELO_Mellavio_IXConnection_BAUST.Ix.checkoutSord(CStr(ue_OrdnerId), EloixClient.IndexServer.EditInfoC.mbSord, EloixClient.IndexServer.LockC.NO)
            Dim sordBaust As EloixClient.IndexServer.Sord = eiBaust.sord

            ' A folder with another mask is left unchanged, but the function returns True and
            ' ue_OrdnerId keeps the id.
            If sordBaust.mask <> iBSVariable.GLDLLVar.ELO_Mellavio_BAUSTELLE_Mask_Id Then
                MessageBox.Show("Kein Baustellen-Ordner.", "ELOMellavio_Baustelle", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ELOMellavio_Baustelle = True
                Exit Function
            End If

            ' Positions 7 to 11 receive BAUF_TEXT, TEXT1, TEXT2 and TEXT3 (each with trailing
            ' blanks trimmed) and then the cost center; the positions depend on the folder mask.
            WertString = iBSStr(BBKSTKrow.Item("BAUF_TEXT")).TrimEnd
            sordBaust.objKeys(7).data = {WertString}
            WertString = iBSStr(BBKSTKrow.Item("TEXT1")).TrimEnd
            sordBaust.objKeys(8).data = {WertString}
            WertString = iBSStr(BBKSTKrow.Item("TEXT2")).TrimEnd
            sordBaust.objKeys(9).data = {WertString}
            WertString = iBSStr(BBKSTKrow.Item("TEXT3")).TrimEnd
            sordBaust.objKeys(10).data = {WertString}
            WertString = ue_KST.ToString
            sordBaust.objKeys(11).data = {WertString}
            ELO_Mellavio_IXConnection_BAUST.Ix.checkinSord(sordBaust, EloixClient.IndexServer.SordC.mbAll, EloixClient.IndexServer.LockC.NO)

            ELOMellavio_Baustelle = True
            Exit Function

        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace(), ex)
            ELOMellavio_Baustelle = False
        Finally
            ' The HTTP reader and response are closed here on every path, so a failure in the ELO
            ' steps still releases them.
            If HTTPstream IsNot Nothing Then
                HTTPstream.Close()
                HTTPstream.Dispose()
            End If
            If HTTPresponse IsNot Nothing Then
                HTTPresponse.Close()
            End If
            If HTTPrequest IsNot Nothing Then
                HTTPrequest = Nothing
            End If
            If ELO_Mellavio_IXConnection_BAUST IsNot Nothing Then
                ELO_Mellavio_IXConnection_BAUST.Logout()
                ELO_Mellavio_IXConnection_BAUST = Nothing
            End If
            If ELO_Mellavio_IXConnFactory_BAUST IsNot Nothing Then
                ELO_Mellavio_IXConnFactory_BAUST = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Archives a dunning letter file in ELO as a new document in the configured folder and mask,
    ''' indexing it from the report DataSet tables KOPF, Mahnbriefkonto and Mahnbriefposten. Row 0
    ''' of the first two tables supplies the single values; if either table is empty, Rows(0) throws
    ''' and the function returns False. Returns True without doing anything for another customer or
    ''' a blank path, and False when the file does not exist.
    ''' </summary>
    Function ELOMellavio_Mahnung(ue_FIRMA As Integer, ue_LLdsArchiv As DataSet, ue_DokumentenPfad As String) As Boolean
        Dim ELO_Mellavio_IXConnFactory_RG As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim ELO_Mellavio_IXConnection_RG As EloixClient.IndexServer.IXConnection = Nothing
        Dim DokArchivPfad As String = ""
        Dim WertString As String = ""

        Try
            If iBSVariable.GLDLLVar.KundenKuerzel <> "MELLAVIO" Then
                ELOMellavio_Mahnung = True
                Exit Function
            End If
            ' A blank path counts as nothing to archive and reports success.
            If ue_DokumentenPfad.Trim = "" Then
                ELOMellavio_Mahnung = True
                Exit Function
            End If
            If My.Computer.FileSystem.FileExists(ue_DokumentenPfad) Then
            Else
                MessageBox.Show("Kann Dokument nicht finden [" & ue_DokumentenPfad & "].", "ELOMellavio_Mahnung", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ELOMellavio_Mahnung = False
                Exit Function
            End If

            ELO_Mellavio_IXConnFactory_RG = New EloixClient.IndexServer.IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL, "ELO-Mellavio", "1.0")
            ELO_Mellavio_IXConnection_RG = ELO_Mellavio_IXConnFactory_RG.Create(iBSVariable.GLDLLVar.ELO_Benutzer, iBSVariable.GLDLLVar.ELO_Passwort, "MAYERix", iBSVariable.GLDLLVar.ELO_RunAs)

            ' createDoc prepares a new Sord under the configured dunning folder with its mask.
            ' Nothing is stored until checkinDocEnd at the end.
            Dim ei_ELO_RG As EloixClient.IndexServer.EditInfo = ELO_Mellavio_IXConnection_RG.Ix.createDoc(iBSVariable.GLDLLVar.ELO_Mellavio_MAHNUNG_Ordner_Id, iBSVariable.GLDLLVar.ELO_Mellavio_MAHNUNG_Mask_Id, Nothing, EloixClient.IndexServer.EditInfoC.mbSordDocAtt)

            Dim sord_ELO_RG As EloixClient.IndexServer.Sord = ei_ELO_RG.sord

            sord_ELO_RG.name = Path.GetFileNameWithoutExtension(ue_DokumentenPfad)
            ' XDateIso takes the dunning date in the compact yyyyMMdd form.
            sord_ELO_RG.XDateIso = iBSDate(ue_LLdsArchiv.Tables("KOPF").Rows(0).Item("Mahndatum")).ToString("yyyyMMdd")
            'Firma
            WertString = ue_FIRMA.ToString("000")
            sord_ELO_RG.objKeys(0).data = {WertString}
            'FirmenName
            WertString = iBSVariable.GLDLLVar.Firmenname
            sord_ELO_RG.objKeys(1).data = {WertString}
            'Konto
            WertString = iBSLng(ue_LLdsArchiv.Tables("Mahnbriefkonto").Rows(0).Item("Konto")).ToString
            sord_ELO_RG.objKeys(2).data = {WertString}
            'KontoName
            WertString = iBSStr(ue_LLdsArchiv.Tables("Mahnbriefkonto").Rows(0).Item("Name1"))
            sord_ELO_RG.objKeys(3).data = {WertString}
            'Belegnummern (multi)
            Dim Indis As Integer = 0
            ' Key 4 gets one entry per Mahnbriefposten row; with zero rows, the ReDim to -1 yields
            ' an empty array. The same loop counts the rows with a positive ELO_ObjectId to size
            ' key 5.
            ReDim sord_ELO_RG.objKeys(4).data(ue_LLdsArchiv.Tables("Mahnbriefposten").Rows.Count - 1)
            For Indi As Integer = 0 To ue_LLdsArchiv.Tables("Mahnbriefposten").Rows.Count - 1
                sord_ELO_RG.objKeys(4).data(Indi) = iBSLng(ue_LLdsArchiv.Tables("Mahnbriefposten").Rows(Indi).Item("Belegnummer")).ToString

                If iBSLng(ue_LLdsArchiv.Tables("Mahnbriefposten").Rows(Indi).Item("ELO_ObjectId")) > 0 Then
                    Indis += 1
                End If
            Next
            'ELORechnungs-Id (multi)
            Dim IndiKey As Integer = 0
            ' The second pass copies only positive ELO_ObjectId values, packed without gaps
            ' through IndiKey. For rows with ids 0, 815, 0 and 902, key 4 gets four document
            ' numbers and key 5 gets "815" and "902". If none is positive, key 5 stays as
            ' createDoc returned it.
            If Indis > 0 Then
                ReDim sord_ELO_RG.objKeys(5).data(Indis - 1)
                For Indi As Integer = 0 To ue_LLdsArchiv.Tables("Mahnbriefposten").Rows.Count - 1
                    If iBSLng(ue_LLdsArchiv.Tables("Mahnbriefposten").Rows(Indi).Item("ELO_ObjectId")) > 0 Then
                        sord_ELO_RG.objKeys(5).data(IndiKey) = iBSLng(ue_LLdsArchiv.Tables("Mahnbriefposten").Rows(Indi).Item("ELO_ObjectId")).ToString
                        IndiKey += 1
                    End If
                Next
            End If

            ' The version takes the Sord's path and encryption set and the file's extension. The
            ' upload needs three calls in this order: checkinDocBegin returns the upload URL,
            ' Upload sends the file there and its result is stored in the version, and
            ' checkinDocEnd stores the Sord and the version together.
            Dim doc As New EloixClient.IndexServer.Document
            doc.docs = {New EloixClient.IndexServer.DocVersion}
            doc.docs(0).pathId = sord_ELO_RG.path
            doc.docs(0).encryptionSet = sord_ELO_RG.details.encryptionSet
            doc.docs(0).ext = ELO_Mellavio_IXConnection_RG.GetFileExt(ue_DokumentenPfad)
            doc = ELO_Mellavio_IXConnection_RG.Ix.checkinDocBegin(doc)
            doc.docs(0).uploadResult = ELO_Mellavio_IXConnection_RG.Upload(doc.docs(0).url, ue_DokumentenPfad)
            doc = ELO_Mellavio_IXConnection_RG.Ix.checkinDocEnd(sord_ELO_RG, EloixClient.IndexServer.SordC.mbAll, doc, EloixClient.IndexServer.LockC.NO)

            ELOMellavio_Mahnung = True
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace(), ex)
            ELOMellavio_Mahnung = False
        Finally
            If ELO_Mellavio_IXConnection_RG IsNot Nothing Then
                ELO_Mellavio_IXConnection_RG.Logout()
                ELO_Mellavio_IXConnection_RG = Nothing
            End If
            If ELO_Mellavio_IXConnFactory_RG IsNot Nothing Then
                ELO_Mellavio_IXConnFactory_RG = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Uploads an offer document to ELO. If the structure already carries an ObjectId, the file
    ''' becomes a new version of that document and no index fields change. Otherwise a new document
    ''' is created in the configured offer folder, indexed from the structure, and its new object id
    ''' is written back into the ByRef argument, so a later call with the same structure takes the
    ''' version path. Returns True for another customer or a blank path, and False for a missing
    ''' file or an exception.
    ''' </summary>
    Function ELOOAT_Angebot(ByRef ue_ELOOAT_Angebot As structELOOAT_Angebot, ue_DokumentenPfad As String) As Boolean
        Dim ELO_OAT_IXConnFactory_AN As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim ELO_OAT_IXConnection_AN As EloixClient.IndexServer.IXConnection = Nothing
        Dim ausELO_ei As EloixClient.IndexServer.EditInfo = Nothing
        Dim DOC As EloixClient.IndexServer.Document = Nothing
        Dim ELOObjectId As String = ""
        Dim DisplayString As String = ""
        Dim WertString As String = ""

        Try

            If iBSVariable.GLDLLVar.KundenKuerzel <> "OAT" Then
                ELOOAT_Angebot = True
                Exit Function
            End If
            If ue_DokumentenPfad.Trim = "" Then
                ELOOAT_Angebot = True
                Exit Function
            End If
            If My.Computer.FileSystem.FileExists(ue_DokumentenPfad) Then
            Else
                MessageBox.Show("Kann Dokument nicht finden [" & ue_DokumentenPfad & "].", "ELOOAT_Angebot", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ELOOAT_Angebot = False
                Exit Function
            End If

            ELO_OAT_IXConnFactory_AN = New EloixClient.IndexServer.IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL, "ELO-OAT", "1.0")
            ELO_OAT_IXConnection_AN = ELO_OAT_IXConnFactory_AN.Create(iBSVariable.GLDLLVar.ELO_Benutzer, iBSVariable.GLDLLVar.ELO_Passwort, "OATix", iBSVariable.GLDLLVar.ELO_RunAs)

            If ue_ELOOAT_Angebot.ObjectId.Trim <> "" Then
                'Angebot gefunden
                ausELO_ei = ELO_OAT_IXConnection_AN.Ix.checkoutDoc(ue_ELOOAT_Angebot.ObjectId, Nothing, EloixClient.IndexServer.EditInfoC.mbDocument, EloixClient.IndexServer.LockC.IF_FREE)
                DOC = ausELO_ei.document
                DOC = ELO_OAT_IXConnection_AN.Ix.checkinDocBegin(DOC)
                DOC.docs(0).uploadResult = ELO_OAT_IXConnection_AN.Upload(DOC.docs(0).url, ue_DokumentenPfad)
                DOC = ELO_OAT_IXConnection_AN.Ix.checkinDocEnd(Nothing, Nothing, DOC, EloixClient.IndexServer.LockC.YES)
                ELOOAT_Angebot = True
                Exit Function
            End If

            '##################################################################################
            ausELO_ei = ELO_OAT_IXConnection_AN.Ix.createDoc(iBSVariable.GLDLLVar.ELO_OAT_ANGEBOT_Ordner_Id, iBSVariable.GLDLLVar.ELO_OAT_ANGEBOT_Mask_Id, Nothing, EloixClient.IndexServer.EditInfoC.mbSordDocAtt)
            Dim ausELO_sord As EloixClient.IndexServer.Sord = ausELO_ei.sord
            ausELO_sord.name = ue_ELOOAT_Angebot.Kurzbezeichnung
            ' Key 0 holds the offer number and key 2 the fixed text "Angebot"; key 1 is not set
            ' here.
            WertString = iBSStr(ue_ELOOAT_Angebot.Angebotsnummer)
            ausELO_sord.objKeys(0).data = {WertString}
            WertString = "Angebot"
            ausELO_sord.objKeys(2).data = {WertString}
            ' The date and the recipient are written only when present. A date not after
            ' Date.MinValue or an empty recipient leaves keys 3 and 4 as createDoc returned them;
            ' the date is written as yyyyMMdd.
            If iBSDate(ue_ELOOAT_Angebot.Angebotsdatum) > Date.MinValue Then
                WertString = ue_ELOOAT_Angebot.Angebotsdatum.ToString("yyyyMMdd")
                ausELO_sord.objKeys(3).data = {WertString}
            End If
            If iBSStr(ue_ELOOAT_Angebot.Empfaenger) <> "" Then
                WertString = iBSStr(ue_ELOOAT_Angebot.Empfaenger)
                ausELO_sord.objKeys(4).data = {WertString}
            End If
            DOC = New EloixClient.IndexServer.Document
            DOC.docs = {New EloixClient.IndexServer.DocVersion}
            DOC.docs(0).pathId = ausELO_sord.path
            DOC.docs(0).encryptionSet = ausELO_sord.details.encryptionSet
            DOC.docs(0).ext = ELO_OAT_IXConnection_AN.GetFileExt(ue_DokumentenPfad)
            DOC = ELO_OAT_IXConnection_AN.Ix.checkinDocBegin(DOC)
            DOC.docs(0).uploadResult = ELO_OAT_IXConnection_AN.Upload(DOC.docs(0).url, ue_DokumentenPfad)
            DOC = ELO_OAT_IXConnection_AN.Ix.checkinDocEnd(ausELO_sord, EloixClient.IndexServer.SordC.mbAll, DOC, EloixClient.IndexServer.LockC.NO)
            ' Storing the id that ELO assigned lets the caller's structure point to the created
            ' document.
            ue_ELOOAT_Angebot.ObjectId = DOC.objId
            '##################################################################################

            ELOOAT_Angebot = True
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace(), ex)
            ELOOAT_Angebot = False
        Finally
            ' Logout runs on every path after the connection was created, including the early exit
            ' of the version path.
            If ELO_OAT_IXConnection_AN IsNot Nothing Then
                ELO_OAT_IXConnection_AN.Logout()
                ELO_OAT_IXConnection_AN = Nothing
            End If
            If ELO_OAT_IXConnFactory_AN IsNot Nothing Then
                ELO_OAT_IXConnFactory_AN = Nothing
            End If
        End Try
    End Function

End Module
