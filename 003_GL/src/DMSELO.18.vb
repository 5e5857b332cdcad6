' Synchronises invoice payment status from accounting into ELO archive documents, reads document
' and mask information from ELO, and places stamp notes on archived documents.
' ELOOAT_SetzeZahlStatus, ELOErmittleOrdnerName, ELOErmittleMaskenName and ErzeugeStempel each
' open their own IndexServer connection, do one checkout or note operation, and log out in their
' Finally block. ELOVelreNix_SetzeZahlStatus works over the ELO REST API: it gets a login ticket,
' reads the keywording as JSON, changes one field and sends it back with PATCH. The stamp wrappers
' pick the stamp template and position per customer code and delegate to ErzeugeStempel.
' EloFindeTrefferobjXDate instead uses the ELO_Server object held in the shared global variables,
' opening it on demand. Errors are reported through Fehlermeldung and returned as False or an
' empty string.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports EloixClient.IndexServer
Imports telleRioWindowsControls2.telleRioMessageBox
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.Win32
Imports System.Diagnostics.StackTrace
Imports System.Net
Imports System.Net.Http
Imports System.Web
Imports System.Security.Policy
Imports System.Xml
Imports System.Diagnostics
Imports Newtonsoft.Json
Imports EloixClient
Imports WinSCP
Imports System.DirectoryServices.AccountManagement

Partial Public Module DMSELO
    ''' <summary>
    ''' Returns True on every path that does not throw, including the skipped cases (guard not met,
    ''' mask mismatch, status already "Bezahlt"), so False only signals an exception.
    ''' </summary>
    Public Function ELOOAT_SetzeZahlStatus(ue_FIRMA As Integer, ue_KTOA As String, ue_IDENT_ARCHIV As String, ue_ZahlStatus As enumELOOAT_ZahlStatus, Optional ue_DAT_BELEG As DateTime = Nothing) As Boolean
        Dim objIXConnFactory As IXConnFactory = Nothing
        Dim objIXConnection As IXConnection = Nothing
        Dim objEditInfo As EditInfo
        Dim objSordtoEdit As Sord
        Dim strObjID As String = ""
        Dim intMasken_Id As Integer = 0
        Dim intKeyNo As Integer = 0
        Dim intKeyNoDat As Integer = 0
        Dim strZahlStatusNeu As String = ""
        Dim strDatNeu As String = ""
        Dim strZahlStatus As String = ""

        Try

            ' Runs only for customer code "OAT" with a configured IndexServer URL, an account type
            ' starting with D or K, and an archive ident starting with "DMS-"; anything else is a
            ' no-op that reports success.
            If Not (iBSVariable.GLDLLVar.KundenKuerzel = "OAT" AndAlso iBSVariable.GLDLLVar.ELO_IndexserverURL <> "" AndAlso (ue_KTOA.StartsWith("D") OrElse ue_KTOA.StartsWith("K"))) OrElse Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then
                Return True
            End If

            ' Mid is 1-based, so position 5 skips the four-character "DMS-" prefix and TrimEnd
            ' drops trailing padding, e.g. "DMS-4711  " gives "4711".
            strObjID = Mid(ue_IDENT_ARCHIV, 5).TrimEnd

            objIXConnFactory = New IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL,
                                                 "ELO-OAT",
                                                 "1.0")
            objIXConnection = objIXConnFactory.create(iBSVariable.GLDLLVar.ELO_Benutzer,
                                                      iBSVariable.GLDLLVar.ELO_Passwort,
                                                      "OATix",
                                                      iBSVariable.GLDLLVar.ELO_RunAs)

            objEditInfo = objIXConnection.ix.checkoutSord(strObjID, EditInfoC.mbSord, LockC.NO)
            objSordtoEdit = objEditInfo.sord
            ' The guard ensures one of these branches is taken: D accounts use the
            ' outgoing-invoice mask with the status in key 0 and no date key (-1); K accounts use
            ' the incoming-invoice mask with status key 35 and date key 64.
            If ue_KTOA.StartsWith("D") Then
                intMasken_Id = CInt(iBSVariable.GLDLLVar.ELO_OAT_AUSRNG_Mask_Id)
                intKeyNo = 0
                intKeyNoDat = -1
            ElseIf ue_KTOA.StartsWith("K") Then
                intMasken_Id = CInt(iBSVariable.GLDLLVar.ELO_OAT_EINRNG_Mask_Id)
                intKeyNo = 35
                intKeyNoDat = 64
            End If
            ' A mismatch shows an error box but still returns True, so the caller treats the
            ' document as handled.
            If objSordtoEdit.mask <> intMasken_Id Then
                MessageBox.Show("MaskId des Dokuments passt nicht.", "ELOOAT_SetzeZahlstatus", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return True
            End If
            ' Once a document is "Bezahlt" its status is never changed again by this method.
            If Not objSordtoEdit.objKeys(intKeyNo).data Is Nothing AndAlso objSordtoEdit.objKeys(intKeyNo).data.Length > 0 AndAlso iBSStr(objSordtoEdit.objKeys(intKeyNo).data(0)) = "Bezahlt" Then
                Return True
            End If

            ' Any other enum value leaves strZahlStatusNeu empty, and that empty text is then
            ' written as the status.
            Select Case ue_ZahlStatus
                Case enumELOOAT_ZahlStatus.Unbezahlt
                    strZahlStatusNeu = "Unbezahlt"
                Case enumELOOAT_ZahlStatus.Teilbezahlt
                    strZahlStatusNeu = "Teilbezahlt"
                Case enumELOOAT_ZahlStatus.Bezahlt
                    strZahlStatusNeu = "Bezahlt"
                Case enumELOOAT_ZahlStatus.Ausgeziffert
                    strZahlStatusNeu = "Ausgeziffert"
            End Select

            ' The whole data array of the key is replaced by a single value.
            objSordtoEdit.objKeys(intKeyNo).data = {strZahlStatusNeu}

            ' Only the K branch has a date key, and the default date (Nothing, i.e.
            ' DateTime.MinValue) fails the 2000 check, so no date is written unless a real
            ' document date was passed.
            If intKeyNoDat >= 0 AndAlso ue_DAT_BELEG >= CDate("01.01.2000") Then
                Try
                    ' An existing non-empty date is kept; only an empty key is filled, as
                    ' yyyyMMdd, e.g. 15 March 2023 gives "20230315". Exceptions here are swallowed
                    ' so the status change is still checked in.
                    If Not objSordtoEdit.objKeys(intKeyNoDat).data Is Nothing AndAlso objSordtoEdit.objKeys(intKeyNoDat).data.Length > 0 AndAlso iBSStr(objSordtoEdit.objKeys(intKeyNoDat).data(0)) <> "" Then
                    Else
                        strDatNeu = ue_DAT_BELEG.ToString("yyyyMMdd")
                        objSordtoEdit.objKeys(intKeyNoDat).data = {strDatNeu}
                    End If
                Catch ex As Exception

                End Try


            End If
            ' No lock is taken at checkout or checkin; all Sord members are written back.
            objIXConnection.ix.checkinSord(objSordtoEdit, SordC.mbAll, LockC.NO)

            Return True

        Catch ex As Exception
            Dim ausgabe As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        Finally
            ' Runs on every exit, including the early Returns, so a created connection is always
            ' logged out.
            If Not objIXConnection Is Nothing Then
                objIXConnection.logout()
                objIXConnection = Nothing
            End If

            If Not objIXConnFactory Is Nothing Then
                objIXConnFactory = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Unlike the OAT variant, this returns False when login fails, the mask differs or the status
    ''' is neither Teilbezahlt nor Bezahlt; only K accounts are handled.
    ''' </summary>
    Public Function ELOVelreNix_SetzeZahlStatus(ue_FIRMA As Integer, ue_KTOA As String, ue_IDENT_ARCHIV As String, ue_ZahlStatus As enumELOVelreNix_ZahlStatus) As Boolean
        Dim objIXConnFactory As IXConnFactory = Nothing
        Dim objIXConnection As IXConnection = Nothing
        Dim objEditInfo As EditInfo
        Dim objSordtoEdit As Sord
        Dim strObjID As String = ""
        Dim intMasken_Id As Integer = 0
        Dim intKeyNo As Integer = 0
        Dim intKeyNoDat As Integer = -1
        Dim strZahlStatusNeu As String = ""
        Dim strDatNeu As String = ""
        Dim strZahlStatus As String = ""
        Dim httpRequest As HttpWebRequest = Nothing
        Dim httpResponse As HttpWebResponse = Nothing
        Dim sr As StreamReader = Nothing
        Dim strUrl As String = ""
        Dim strErg As String = ""
        Dim strObjekt As String = ""

        Try

            ' Besides the customer code "VELRENIX", a configured REST base URL, a K account and a
            ' "DMS-" ident, the licence check for "ELO"/"FIBU-ZAHLSTATUS" must pass.
            If Not (iBSVariable.GLDLLVar.KundenKuerzel = "VELRENIX" AndAlso iBSVariable.GLDLLVar.ELO_HTTPrequest <> "" AndAlso ue_KTOA.StartsWith("K") AndAlso ue_IDENT_ARCHIV.StartsWith("DMS-")) OrElse Not LizenzOK("ELO", "FIBU-ZAHLSTATUS", False) Then
                Return True
            End If

            strObjID = Mid(ue_IDENT_ARCHIV, 5).TrimEnd

            ' strZahlStatus holds the login ticket, not a status: it is sent as the ticket cookie
            ' and passed to ELOAPI_LOGOUT in Finally. An empty ticket means login failed, so no
            ' request is made.
            strZahlStatus = ELOAPI_LOGIN(True)
            If strZahlStatus.Trim = "" Then
                Return False
            End If


            ' For ident "DMS-4711" the URL becomes the configured base followed by
            ' "/api/files/4711/keywording".
            strUrl = iBSVariable.GLDLLVar.ELO_HTTPrequest & "/api/files/" & strObjID & "/keywording"
            httpRequest = WebRequest.Create(strUrl)
            httpRequest.Headers.Add("Cookie", "ticket=" & strZahlStatus)

            httpRequest.Method = "GET"
            httpRequest.ContentType = "application/json"

            ' HttpWebRequest throws a WebException for error status codes, which ends in the Catch
            ' and returns False.
            httpResponse = httpRequest.GetResponse()
            sr = New StreamReader(httpResponse.GetResponseStream())
            strErg = sr.ReadToEnd()
            sr.Close()
            httpResponse.Close()

            ' The same object is later serialised for the PATCH, so whatever this class holds from
            ' the GET is sent back with only IBSSTATUS changed.
            Dim DEJS As VelreNix_Rechnung_INV_IBSSTATUS = JsonConvert.DeserializeObject(Of VelreNix_Rechnung_INV_IBSSTATUS)(strErg)

            If DEJS.maskId <> iBSInt(iBSVariable.GLDLLVar.ELO_VelreNix_EINRNG_Mask_Id) Then
                Return False
            End If

            Select Case ue_ZahlStatus
                Case enumELOVelreNix_ZahlStatus.Teilbezahlt
                    DEJS.fields.IBSSTATUS = "Teilbezahlt"
                Case enumELOVelreNix_ZahlStatus.Bezahlt
                    DEJS.fields.IBSSTATUS = "Bezahlt"
                Case Else
                    Return False
            End Select

            ' A new request object is needed because an HttpWebRequest cannot be sent twice; it
            ' reuses the URL and ticket cookie.
            httpRequest = WebRequest.Create(strUrl)
            httpRequest.Headers.Add("Cookie", "ticket=" & strZahlStatus)

            httpRequest.Method = "PATCH"
            httpRequest.ContentType = "application/json"
            ' The body is written as UTF-8 to the request stream before GetResponse sends it.
            Dim strLogObjekt As String = JsonConvert.SerializeObject(DEJS, Newtonsoft.Json.Formatting.Indented)
            Dim NeueDaten() As Byte = System.Text.UTF8Encoding.UTF8.GetBytes(strLogObjekt)
            Dim sendStream As Stream = httpRequest.GetRequestStream
            sendStream.Write(NeueDaten, 0, NeueDaten.Length)
            sendStream.Close()
            ' The response body is not read; it is kept in httpResponse so Finally closes it.
            httpResponse = httpRequest.GetResponse()

            Return True

        Catch ex As Exception
            Dim ausgabe As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        Finally
            If Not sr Is Nothing Then
                sr.Close()
            End If
            If Not httpResponse Is Nothing Then
                httpResponse.Close()
            End If
            ' Logout happens on every exit after a successful login, including the failure
            ' returns.
            If strZahlStatus <> "" Then ELOAPI_LOGOUT(strZahlStatus)
        End Try
    End Function



    ''' <summary>
    ''' Despite the name, the whole checked-out Sord is handed back through ue_Sord; False means no
    ''' URL, no object id, or an error, in which case ue_Sord is left unchanged.
    ''' </summary>
    Public Function ELOErmittleOrdnerName(ue_ObjectId As String, ByRef ue_Sord As Sord, Optional ue_OhneMeldung As Boolean = False) As Boolean
        Dim objIXConnFactory As IXConnFactory = Nothing
        Dim objIXConnection As IXConnection = Nothing
        Dim objEditInfo As EditInfo
        Dim strObjID As String = ""

        Try
            If iBSVariable.GLDLLVar.ELO_IndexserverURL = "" OrElse ue_ObjectId = "" Then Return False

            objIXConnFactory = New IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL,
                                                 "ELOix",
                                                 "1.0")
            objIXConnection = objIXConnFactory.create(iBSVariable.GLDLLVar.ELO_Benutzer,
                                                      iBSVariable.GLDLLVar.ELO_Passwort,
                                                      "ELOix",
                                                      iBSVariable.GLDLLVar.ELO_RunAs)


            ' Checked out without a lock and never checked in, so this is a read-only lookup.
            objEditInfo = objIXConnection.ix.checkoutSord(ue_ObjectId, EditInfoC.mbSord, LockC.NO)
            ue_Sord = objEditInfo.sord

            Return True

        Catch ex As Exception
            ' ue_OhneMeldung is passed on to Fehlermeldung unchanged.
            Dim ausgabef As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, ue_OhneMeldung, "")
            Return False
        Finally
            If Not objIXConnection Is Nothing Then
                objIXConnection.logout()
                objIXConnection = Nothing
            End If

            If Not objIXConnFactory Is Nothing Then
                objIXConnFactory = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the display name for a mask id, or "" when no URL or id is given, nothing matches,
    ''' or an error occurs.
    ''' </summary>
    Public Function ELOErmittleMaskenName(ue_MaskId As String, Optional ue_OhneMeldung As Boolean = False) As String
        Dim objIXConnFactory As IXConnFactory = Nothing
        Dim objIXConnection As IXConnection = Nothing
        Dim objEditInfo As EditInfo
        Dim strObjID As String = ""
        Dim EI_Zz As EditInfoZ

        Try
            If iBSVariable.GLDLLVar.ELO_IndexserverURL = "" OrElse ue_MaskId = "" Then Return ""

            objIXConnFactory = New IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL,
                                                 "ELOix",
                                                 "1.0")
            objIXConnection = objIXConnFactory.create(iBSVariable.GLDLLVar.ELO_Benutzer,
                                                      iBSVariable.GLDLLVar.ELO_Passwort,
                                                      "ELOix",
                                                      iBSVariable.GLDLLVar.ELO_RunAs)


            ' Object "1" is checked out only to get the maskNames list that comes with the
            ' EditInfo; the Sord itself is not used.
            EI_Zz = New EditInfoZ(1, New SordZ)
            objEditInfo = objIXConnection.ix.checkoutSord("1", EI_Zz, LockC.NO)

            ' Linear search; the first entry whose id equals ue_MaskId wins.
            For i As Integer = 0 To objEditInfo.maskNames.Length - 1
                If objEditInfo.maskNames(i).id = ue_MaskId Then
                    Return objEditInfo.maskNames(i).name
                End If
            Next

            Return ""

        Catch ex As Exception
            Dim ausgabef As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, ue_OhneMeldung, "")
            Return ""
        Finally
            If Not objIXConnection Is Nothing Then
                objIXConnection.logout()
                objIXConnection = Nothing
            End If

            If Not objIXConnFactory Is Nothing Then
                objIXConnFactory = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Creates a note from the stamp template named ue_StempelName on the given object, fills in
    ''' its placeholders, positions it and checks it in; a blank template name returns True without
    ''' connecting.
    ''' </summary>
    Public Function ErzeugeStempel(ue_StempelName As String, ue_ObjectId As String, Optional ue_XPos As Integer = 0, Optional ue_YPos As Integer = 0, Optional ue_DAT_BELEG As DateTime = Nothing) As Boolean
        Dim objIXConnFactory As IXConnFactory = Nothing
        Dim objIXConnection As IXConnection = Nothing
        Dim neueNotiz As Note

        Try
            If ue_StempelName.Trim = "" Then Return True

            objIXConnFactory = New IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL,
                                                 "ELO-Stempel",
                                                 "1.0")
            objIXConnection = objIXConnFactory.create(iBSVariable.GLDLLVar.ELO_Benutzer,
                                                      iBSVariable.GLDLLVar.ELO_Passwort,
                                                      "STEMPELix",
                                                      iBSVariable.GLDLLVar.ELO_RunAs)

            neueNotiz = objIXConnection.ix.createNote2(ue_ObjectId, 17, ue_StempelName)
            Dim neueNotizText As NoteText = neueNotiz.noteText
            With neueNotizText
                ' Placeholders are replaced in the template text: #datum# with the current date
                ' from ZeitMarke, #userkurz# and #userlang# with the logged-in user's short and
                ' long names.
                .text = .text.Replace("#datum#", ZeitMarke().ToString("dd.MM.yyyy"))
                .text = .text.Replace("#userkurz#", iBSVariable.GLDLLVar.Benutzer)
                .text = .text.Replace("#userlang#", iBSVariable.GLDLLVar.Benutzername)
                ' Comparing with Nothing means comparing with DateTime.MinValue, so #beldat# is
                ' replaced only when a document date was passed; otherwise the placeholder stays
                ' in the text.
                If ue_DAT_BELEG > Nothing Then
                    .text = .text.Replace("#beldat#", ue_DAT_BELEG.ToString("dd.MM.yyyy"))
                End If
            End With
            neueNotiz.noteText = neueNotizText
            neueNotiz.XPos = ue_XPos
            neueNotiz.YPos = ue_YPos

            ' The note is written with all note members and without a lock.
            objIXConnection.ix.checkinNotes(ue_ObjectId, {neueNotiz}, NoteC.mbAll, LockC.NO)

            Return True

        Catch ex As Exception
            Dim ausgabef As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        Finally
            If Not objIXConnection Is Nothing Then
                objIXConnection.logout()
                objIXConnection = Nothing
            End If

            If Not objIXConnFactory Is Nothing Then
                objIXConnFactory = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Chooses the "paid" stamp template and X/Y position per customer code; unknown customers and
    ''' blank templates do nothing and return True.
    ''' </summary>
    Public Function ErzeugeStempelBezahlt(ue_ObjectId As String, Optional ue_DAT_BELEG As DateTime = Nothing) As Boolean

        Try
            Select Case iBSVariable.GLDLLVar.KundenKuerzel
                Case "EDV-PRIVITO"
                    If iBSStr(iBSVariable.GLDLLVar.ELO_Privito_StempelBezahlt).Trim <> "" Then
                        ' Only this customer passes the document date, so the others' templates
                        ' keep any #beldat# placeholder.
                        ErzeugeStempel(iBSVariable.GLDLLVar.ELO_Privito_StempelBezahlt, ue_ObjectId, iBSVariable.GLDLLVar.ELO_Privito_StempelBezahlt_X, iBSVariable.GLDLLVar.ELO_Privito_StempelBezahlt_Y, ue_DAT_BELEG)
                    End If

                Case "TORTATIX"
                    If iBSStr(iBSVariable.GLDLLVar.ELO_Tortatix_StempelBezahlt).Trim <> "" Then
                        ' ErzeugeStempel's return value is ignored here and below; it reports its
                        ' own errors, and this method still returns True.
                        ErzeugeStempel(iBSVariable.GLDLLVar.ELO_Tortatix_StempelBezahlt, ue_ObjectId, iBSVariable.GLDLLVar.ELO_Tortatix_StempelBezahlt_X, iBSVariable.GLDLLVar.ELO_Tortatix_StempelBezahlt_Y)
                    End If

                Case "SOLDEVEL"
                    If iBSStr(iBSVariable.GLDLLVar.ELO_Soldevel_StempelBezahlt).Trim <> "" Then
                        ErzeugeStempel(iBSVariable.GLDLLVar.ELO_Soldevel_StempelBezahlt, ue_ObjectId, iBSVariable.GLDLLVar.ELO_Soldevel_StempelBezahlt_X, iBSVariable.GLDLLVar.ELO_Soldevel_StempelBezahlt_Y)
                    End If

                Case Else
                    Return True

            End Select

            Return True

        Catch ex As Exception
            Dim ausgabef As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as ErzeugeStempelBezahlt for the rebooking stamp, which is configured only for
    ''' customer "SOLDEVEL".
    ''' </summary>
    Public Function ErzeugeStempelRebuFibu(ue_ObjectId As String) As Boolean

        Try
            Select Case iBSVariable.GLDLLVar.KundenKuerzel
                Case "SOLDEVEL"
                    If iBSStr(iBSVariable.GLDLLVar.ELO_Soldevel_StempelRebuFibu).Trim <> "" Then
                        ErzeugeStempel(iBSVariable.GLDLLVar.ELO_Soldevel_StempelRebuFibu, ue_ObjectId, iBSVariable.GLDLLVar.ELO_Soldevel_StempelRebuFibu_X, iBSVariable.GLDLLVar.ELO_Soldevel_StempelRebuFibu_Y)
                    End If

                Case Else
                    Return True

            End Select

            Return True

        Catch ex As Exception
            Dim ausgabef As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Searches all objects of a mask and appends a row for each hit whose date attribute is filled
    ''' but differs from objXDate. ue_dtTreffer must already have the columns ObjectId, objXDate and
    ''' Datum; existing rows are kept.
    ''' </summary>
    Public Function EloFindeTrefferobjXDate(ue_MASKID As Integer,
                                           ue_DatumAttribNo As Integer,
                                           ByRef ue_dtTreffer As DataTable) As Boolean
        Dim zeile As DataRow
        Dim intKeyNo As Integer = 0
        Dim LogId As Integer = -1

        Try

            ' Opens the shared ELO_Server object if needed and gives up with False if it is still
            ' missing.
            If iBSVariable.GLDLLVar.ELO_Server Is Nothing Then EloOpen(False)
            If iBSVariable.GLDLLVar.ELO_Server Is Nothing Then Return False

            ' The result of PrepareObjectEX is overwritten at once; only the search result is
            ' checked, and a value below 1 means no hits.
            LogId = iBSVariable.GLDLLVar.ELO_Server.PrepareObjectEX(0, 0, ue_MASKID)
            LogId = iBSVariable.GLDLLVar.ELO_Server.DoInvisibleSearch

            If LogId < 1 Then
                MessageBox.Show("Es wurde nichts gefunden.", "Suche", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' At most 10001 hits are read; GetEntryId gets a fixed base value plus the hit
                ' index, and an id below 2 ends the loop early.
                For i As Integer = 0 To 10000
                    intKeyNo = iBSVariable.GLDLLVar.ELO_Server.GetEntryId(268435456 + i)
                    If intKeyNo < 2 Then
                        Exit For
                    End If
                    iBSVariable.GLDLLVar.ELO_Server.PrepareObject(intKeyNo, 0, 0)
                    ' The empty Then branch skips hits whose dates match or whose date attribute
                    ' is empty; only differing dates get a row.
                    If iBSDate(iBSVariable.GLDLLVar.ELO_Server.objXDate) = iBSDate(iBSVariable.GLDLLVar.ELO_Server.GetObjAttrib(ue_DatumAttribNo)) OrElse iBSDate(iBSVariable.GLDLLVar.ELO_Server.GetObjAttrib(ue_DatumAttribNo)) = Nothing Then
                    Else
                        zeile = ue_dtTreffer.NewRow
                        zeile.Item("ObjectId") = intKeyNo
                        zeile.Item("objXDate") = iBSDate(iBSVariable.GLDLLVar.ELO_Server.objXDate)
                        zeile.Item("Datum") = iBSDate(iBSVariable.GLDLLVar.ELO_Server.GetObjAttrib(ue_DatumAttribNo))
                        ue_dtTreffer.Rows.Add(zeile)
                    End If
                Next
            End If

            Return True

        Catch ex As Exception
            ' Shows the search result value and the error text, then Exit Function returns the
            ' default False.
            MessageBox.Show(LogId)
            MessageBox.Show(ex.Message, "EloFindeTrefferobjXDate", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try


    End Function

End Module
