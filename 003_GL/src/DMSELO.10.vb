' Keeps a routing-status index field of documents on the index server in line with the accounting
' database, and looks up archive object ids of documents by firm and document number. Every
' function opens its own index-server session through an IXConnFactory and logs out in Finally, so
' no session is shared between calls; this is why the batch function logs out before delegating to
' the single-document setter. Each function first checks the customer abbreviation and the server
' URL in iBSVariable.GLDLLVar and returns early when they do not fit. Exceptions are reported
' through Fehlermeldung and turned into a failure return value instead of being rethrown.
Imports Newtonsoft

Partial Public Module DMSELO

    ''' <summary>
    ''' Writes ue_Value into the index key at array position 39 of one document, but only for the
    ''' matching customer, a non-blank value and documents of the configured EINRNG mask. Returns
    ''' True for every skipped or successful case and False only after an exception, so callers
    ''' cannot tell a skip from a write.
    ''' </summary>
    Public Function ELOTortatix_EinRng_SetzeRoutingStatus(ByVal ue_ObjectId As String, ByVal ue_Value As String, Optional ByVal ue_NurAendernWennValue As String = "") As Boolean
        Dim ixConnF As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim ixConn As EloixClient.IndexServer.IXConnection = Nothing
        Dim ObjektDatei As String = ""
        Try
            If iBSVariable.GLDLLVar.KundenKuerzel <> "TORTATIX" OrElse ue_Value.Trim = "" Then Return True

            'Eloix.dll
            If iBSVariable.GLDLLVar.ELO_IndexserverURL = "" Then Return True

            ixConnF = New EloixClient.IndexServer.IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL, "ELO-Tortatix", "1.0")
            ixConn = ixConnF.Create(iBSVariable.GLDLLVar.ELO_Benutzer, iBSVariable.GLDLLVar.ELO_Passwort, "REUTERix", iBSVariable.GLDLLVar.ELO_RunAs)

            ' Checked out with LockC.NO and mbSord, which is enough to read the mask and index
            ' keys and write them back without having to release a lock later.
            Dim editInfo = ixConn.Ix.checkoutSord(ue_ObjectId, EloixClient.IndexServer.EditInfoC.mbSord, EloixClient.IndexServer.LockC.NO)
            Dim editSord As EloixClient.IndexServer.Sord = editInfo.sord
            If editSord.mask <> iBSVariable.GLDLLVar.ELO_Tortatix_EINRNG_Mask_Id Then Return True
            ' If the field already holds the value, nothing is written, but a value of 60 still
            ' triggers ErzeugeStempelBezahlt, so repeated calls with 60 call it each time.
            If editSord.objKeys(39).data.Length > 0 AndAlso iBSStr(editSord.objKeys(39).data(0)) = ue_Value Then
                If iBSInt(ue_Value) = 60 Then ErzeugeStempelBezahlt(ue_ObjectId, Nothing)
                Return True
            End If
            ' Optional guard: when ue_NurAendernWennValue is given, the value is only replaced if
            ' the current one equals it, e.g. guard "50" with current "40" returns True unchanged.
            ' An empty field bypasses the guard and is written.
            If ue_NurAendernWennValue <> "" AndAlso editSord.objKeys(39).data.Length > 0 AndAlso iBSStr(editSord.objKeys(39).data(0)) <> ue_NurAendernWennValue Then Return True

            Dim aCheckIn_Suchwortindexeintrag As String = ue_Value
            ' Replaces the whole data array, so any further values in this field are dropped.
            editSord.objKeys(39).data = New String() {aCheckIn_Suchwortindexeintrag}
            ixConn.Ix.checkinSord(editSord, EloixClient.IndexServer.SordC.mbAll, EloixClient.IndexServer.LockC.NO)
            ' Reached only after a successful checkin; an exception in checkin skips this call and
            ' returns False.
            If iBSInt(ue_Value) = 60 Then ErzeugeStempelBezahlt(ue_ObjectId, Nothing)

            Return True
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        Finally
            ' Runs on every exit path, including the early Return True statements, so each session
            ' opened here is logged out.
            If Not ixConn Is Nothing Then
                ixConn.Logout()
                ixConn = Nothing
            End If
            If Not ixConnF Is Nothing Then
                ixConnF = Nothing
            End If

        End Try
    End Function

    ''' <summary>
    ''' Aligns the routing field with one payment proposal. Documents referenced by the proposal get
    ''' "55", and documents currently at "55" that the proposal no longer references are set to
    ''' "51".
    ''' </summary>
    Public Function ELOTortatix_EinRng_SetzeRoutingStatus_55(ue_ID_ZAHLVORSCHLAG As String) As Boolean
        Dim ixConnF As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim ixConn As EloixClient.IndexServer.IXConnection = Nothing
        Dim ObjektDatei As String = ""

        Dim cnnTELLERIO As Odbc.OdbcConnection = Nothing
        Dim cmdTELLERIO As Odbc.OdbcCommand = Nothing
        Dim odaTELLERIO As Odbc.OdbcDataAdapter = Nothing
        Dim dtTELLERIO As New DataTable

        Try
            If iBSVariable.GLDLLVar.KundenKuerzel <> "TORTATIX" Then Return True

            cnnTELLERIO = New Odbc.OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)

            cmdTELLERIO = New Odbc.OdbcCommand
            cmdTELLERIO.Connection = cnnTELLERIO
            ' DISTINCT avoids handling the same archive reference twice, and rows flagged '*' in
            ' KZ_SPERRE are left out. The ODBC parameters are positional, so their Add order must
            ' match the question marks.
            cmdTELLERIO.CommandText = "SELECT DISTINCT IDENT_ARCHIV " &
                                 "FROM FIZADAOP " &
                                 "WHERE FIRMA = ?  " &
                                 " AND BENUTZER = ?  " &
                                 " AND KZ_SPERRE <> '*'"
            cmdTELLERIO.CommandType = CommandType.Text
            cmdTELLERIO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
            cmdTELLERIO.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = ue_ID_ZAHLVORSCHLAG

            odaTELLERIO = New Odbc.OdbcDataAdapter(cmdTELLERIO)
            odaTELLERIO.Fill(dtTELLERIO)
            dtTELLERIO.Columns.Add("ObjectId", GetType(String))
            ' Runs backwards so RemoveAt does not shift rows still to be visited. Only references
            ' with the "DMS-" prefix are kept, with the prefix cut off and trailing blanks
            ' removed, e.g. "DMS-4711   " becomes "4711" in the added ObjectId column.
            For index = dtTELLERIO.Rows.Count - 1 To 0 Step -1
                Dim drTELLERIO = dtTELLERIO.Rows(index)
                If iBSStr(drTELLERIO("IDENT_ARCHIV")).StartsWith("DMS-") Then
                    drTELLERIO("ObjectId") = Mid(iBSStr(drTELLERIO("IDENT_ARCHIV")), 5).TrimEnd
                Else
                    dtTELLERIO.Rows.RemoveAt(index)
                End If
            Next

            'Eloix.dll
            If iBSVariable.GLDLLVar.ELO_IndexserverURL = "" Then Return True

            ixConnF = New EloixClient.IndexServer.IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL, "ELO-Tortatix", "1.0")
            ixConn = ixConnF.Create(iBSVariable.GLDLLVar.ELO_Benutzer, iBSVariable.GLDLLVar.ELO_Passwort, "REUTERix", iBSVariable.GLDLLVar.ELO_RunAs)

            Dim fI As New EloixClient.IndexServer.FindInfo
            fI.findByIndex = New EloixClient.IndexServer.FindByIndex
            ' Finds documents of the EINRNG mask whose key 39 holds "55". Only the first batch of
            ' at most 1000 hits is processed, because no further results are fetched.
            fI.findByIndex.maskId = iBSVariable.GLDLLVar.ELO_Tortatix_EINRNG_Mask_Name
            fI.findByIndex.objKeys = New EloixClient.IndexServer.ObjKey() {New EloixClient.IndexServer.ObjKey}
            fI.findByIndex.objKeys(0).id = 39
            fI.findByIndex.objKeys(0).data = New String() {"55"}
            Dim SwI As EloixClient.IndexServer.SordZ = EloixClient.IndexServer.SordC.mbAll
            Dim fR As EloixClient.IndexServer.FindResult = ixConn.Ix.findFirstSords(fI, 1000, SwI)
            For Each editSord As EloixClient.IndexServer.Sord In fR.sords
                ' Matches the found document against the remaining proposal rows by its id as
                ' text.
                dtTELLERIO.DefaultView.RowFilter = "ObjectId='" & editSord.id.ToString & "'"
                If dtTELLERIO.DefaultView.Count = 0 Then
                    ' A document at "55" that the proposal does not reference is reset to "51".
                    editSord.objKeys(39).data = New String() {"51"}
                    ixConn.Ix.checkinSord(editSord, EloixClient.IndexServer.SordC.mbAll, EloixClient.IndexServer.LockC.NO)
                Else
                    ' A document already at "55" and still referenced needs no change, so its row
                    ' is removed. Afterwards the table holds only references that are not yet at
                    ' "55".
                    dtTELLERIO.Rows.Remove(dtTELLERIO.DefaultView(0).Row)
                End If
            Next
            ' Logged out and cleared before the loop because ELOTortatix_EinRng_SetzeRoutingStatus
            ' opens its own session per document. Clearing the variable also keeps Finally from
            ' logging out a second time.
            ixConn.Logout()
            ixConn = Nothing
            ixConnF = Nothing

            For Each drTELLERIO As DataRow In dtTELLERIO.Rows
                ' The integer 55 is implicitly converted to the string parameter. That function's
                ' own checks for customer, mask and unchanged value still apply, and its Boolean
                ' result is ignored.
                ELOTortatix_EinRng_SetzeRoutingStatus(iBSStr(drTELLERIO("ObjectId")).TrimEnd, 55)
            Next
            Return True
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        Finally
            dtTELLERIO.Dispose()
            If Not odaTELLERIO Is Nothing Then
                odaTELLERIO.Dispose()
            End If
            If Not cmdTELLERIO Is Nothing Then
                cmdTELLERIO.Dispose()
            End If
            If Not cnnTELLERIO Is Nothing Then
                ' Fill opens and closes a closed connection by itself, so it is normally closed
                ' already; the check covers the other cases before disposal.
                If cnnTELLERIO.State <> ConnectionState.Closed Then cnnTELLERIO.Close()
                cnnTELLERIO.Dispose()
            End If

            If Not ixConn Is Nothing Then
                ixConn.Logout()
                ixConn = Nothing
            End If
            If Not ixConnF Is Nothing Then
                ixConnF = Nothing
            End If

        End Try
    End Function

    ''' <summary>
    ''' Looks up the object id of a document on the AUSRNG mask by firm and document number. It
    ''' returns the id for exactly one hit, 0 for none and -1 for several. It returns -98 for
    ''' another customer, a missing server URL or non-positive input, and -99 after an exception.
    ''' </summary>
    Public Function ELORentezo_AusRng_SucheObjectId(ue_FIRMA As Integer, ByVal ue_BELEG As Long) As Integer
        Dim ixConnF As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim ixConn As EloixClient.IndexServer.IXConnection = Nothing
        Dim RFPostData As String = ""

        Try
            If iBSVariable.GLDLLVar.KundenKuerzel <> "RENTEZO" OrElse iBSVariable.GLDLLVar.ELO_IndexserverURL = "" OrElse ue_FIRMA <= 0 Then Return -98
            If ue_BELEG <= 0 Then Return -98

            ixConnF = New EloixClient.IndexServer.IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL, "ELO-Rentezo", "1.0")
            ixConn = ixConnF.Create(iBSVariable.GLDLLVar.ELO_Benutzer, iBSVariable.GLDLLVar.ELO_Passwort, "JUCHEMix", iBSVariable.GLDLLVar.ELO_RunAs)

            Dim fI As New EloixClient.IndexServer.FindInfo
            fI.findByIndex = New EloixClient.IndexServer.FindByIndex
            fI.findByIndex.maskId = iBSVariable.GLDLLVar.ELO_Rentezo_AUSRNG_Mask_Id
            Dim aOKey(1) As EloixClient.IndexServer.ObjKey
            aOKey(0) = New EloixClient.IndexServer.ObjKey
            aOKey(0).name = iBSVariable.GLDLLVar.ELO_Rentezo_AUSRNG_FeldNameFirma
            ' The firm is zero-padded to three digits, e.g. 7 becomes "007", while the document
            ' number is used unpadded.
            aOKey(0).data = New String() {ue_FIRMA.ToString("000")}
            aOKey(1) = New EloixClient.IndexServer.ObjKey
            aOKey(1).name = iBSVariable.GLDLLVar.ELO_Rentezo_AUSRNG_FeldNameBelegNr
            aOKey(1).data = New String() {ue_BELEG.ToString}
            fI.findByIndex.objKeys = aOKey
            ' mbMin requests minimal fields only, which suffices because only the id is read.
            Dim SwI As EloixClient.IndexServer.SordZ = EloixClient.IndexServer.SordC.mbMin
            ' Up to ten hits are requested, although only the difference between one and more than
            ' one is used.
            Dim fR As EloixClient.IndexServer.FindResult = ixConn.Ix.findFirstSords(fI, 10, SwI)
            If fR.sords.Length = 1 Then
                Return fR.sords(0).id
            ElseIf fR.sords.Length > 1 Then
                Return -1
            Else
                Return 0
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return -99
        Finally
            If Not ixConn Is Nothing Then
                ixConn.Logout()
                ixConn = Nothing
            End If
            If Not ixConnF Is Nothing Then
                ixConnF = Nothing
            End If

        End Try
    End Function

    ''' <summary>
    ''' Same as ELORentezo_AusRng_SucheObjectId, but uses the incoming-invoice mask and its field
    ''' names.
    ''' </summary>
    Public Function ELORentezo_EinRng_SucheObjectId(ue_FIRMA As Integer, ByVal ue_BELEG As Long) As Integer
        Dim ixConnF As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim ixConn As EloixClient.IndexServer.IXConnection = Nothing
        Dim RFPostData As String = ""

        Try
            ' The return codes match the AUSRNG lookup: -98 when preconditions fail, 0, -1 or the
            ' id for the search outcome, and -99 after an exception.
            If iBSVariable.GLDLLVar.KundenKuerzel <> "RENTEZO" OrElse iBSVariable.GLDLLVar.ELO_IndexserverURL = "" OrElse ue_FIRMA <= 0 Then Return -98
            If ue_BELEG <= 0 Then Return -98

            ixConnF = New EloixClient.IndexServer.IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL, "ELO-Rentezo", "1.0")
            ixConn = ixConnF.Create(iBSVariable.GLDLLVar.ELO_Benutzer, iBSVariable.GLDLLVar.ELO_Passwort, "JUCHEMix", iBSVariable.GLDLLVar.ELO_RunAs)

            Dim fI As New EloixClient.IndexServer.FindInfo
            fI.findByIndex = New EloixClient.IndexServer.FindByIndex
            fI.findByIndex.maskId = iBSVariable.GLDLLVar.ELO_Rentezo_EINRNG_Mask_Id
            Dim aOKey(1) As EloixClient.IndexServer.ObjKey
            aOKey(0) = New EloixClient.IndexServer.ObjKey
            aOKey(0).name = iBSVariable.GLDLLVar.ELO_Rentezo_EINRNG_FeldNameFirma
            aOKey(0).data = New String() {ue_FIRMA.ToString("000")}
            aOKey(1) = New EloixClient.IndexServer.ObjKey
            aOKey(1).name = iBSVariable.GLDLLVar.ELO_Rentezo_EINRNG_FeldNameBelegNr
            aOKey(1).data = New String() {ue_BELEG.ToString}
            fI.findByIndex.objKeys = aOKey
            Dim SwI As EloixClient.IndexServer.SordZ = EloixClient.IndexServer.SordC.mbMin
            ' A result of -1 tells the caller that firm and number are not unique on this mask,
            ' rather than picking one of the hits.
            Dim fR As EloixClient.IndexServer.FindResult = ixConn.Ix.findFirstSords(fI, 10, SwI)
            If fR.sords.Length = 1 Then
                Return fR.sords(0).id
            ElseIf fR.sords.Length > 1 Then
                Return -1
            Else
                Return 0
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' -99 separates an exception from the -98 precondition result and from the 0 and -1
            ' search outcomes.
            Return -99
        Finally
            ' Logs out on every path, including the -98 early returns, where no session was opened
            ' and ixConn is still Nothing.
            If Not ixConn Is Nothing Then
                ixConn.Logout()
                ixConn = Nothing
            End If
            If Not ixConnF Is Nothing Then
                ixConnF = Nothing
            End If

        End Try
    End Function

End Module
