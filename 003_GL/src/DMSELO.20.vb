' Wraps calls to a document-management REST service whose base URL is GLDLLVar.ELO_HTTPrequest:
' logging in and out, reading file info and keywording, uploading a document, and calling
' server-side functions under /api/misc/functions. Login yields a ticket from the Set-Cookie
' header, and every later request sends it back as a "ticket=" Cookie header. Most methods take
' the ticket ByRef and log in only when it is empty, so a caller can thread one variable through
' several calls and reuse one session; ELOAPI_SetInvoiceBooked instead opens and closes its own
' session. Exceptions are passed to Fehlermeldung with a stack trace and become a False, -1 or
' empty-string result, so callers see failures only through return values. Timeout, language and
' the extended-logging flag come from GLDLLVar.
Imports System.Data.SqlClient
Imports System.Net
Imports System.Data.DataTable
Imports System.IO
Imports System.Text
Imports Newtonsoft.Json


Partial Public Module DMSELO
    ''' <summary>
    ''' Logs in with the configured user and password and returns the session ticket, or an empty
    ''' string if the request fails or the response carries no ticket cookie. Callers treat the
    ''' empty string as "not logged in".
    ''' </summary>
    Friend Function ELOAPI_LOGIN(Optional ue_Silent As Boolean = True) As String
        ' Assigning the function name sets the default result; every path below leaves through an
        ' explicit Return.
        ELOAPI_LOGIN = ""

        Dim httpWebRequest As HttpWebRequest
        Dim httpWebResponse As HttpWebResponse
        Dim streamReader As StreamReader
        Dim strReturn As String = ""

        Dim strELOAPIticket As String = ""

        Try
            Dim ELOAPI_URL_Login As String = GLDLLVar.ELO_HTTPrequest + "/api/login"

            httpWebRequest = DirectCast(WebRequest.Create(ELOAPI_URL_Login), HttpWebRequest)
            ' A timeout of zero or less leaves the HttpWebRequest default of 100 seconds in place;
            ' a positive value is taken as milliseconds.
            If GLDLLVar.ELO_RESTtimeout > 0 Then
                httpWebRequest.Timeout = GLDLLVar.ELO_RESTtimeout
            End If
            httpWebRequest.Method = "POST"
            httpWebRequest.ContentType = "application/json"

            Dim jsonLoginUser As New jsonELOAPI_LOGIN
            jsonLoginUser.username = GLDLLVar.ELO_Benutzer
            jsonLoginUser.password = GLDLLVar.ELO_Passwort
            ' The language sent is the trimmed configured value, or "de" when that value is blank
            ' or only whitespace.
            If GLDLLVar.ELO_RESTlang.Trim() <> "" Then
                jsonLoginUser.lang = GLDLLVar.ELO_RESTlang.Trim()
            Else
                jsonLoginUser.lang = "de"
            End If

            ' Indented formatting only adds whitespace; the server receives the same username,
            ' password and lang fields either way.
            Dim json As String = JsonConvert.SerializeObject(jsonLoginUser, Newtonsoft.Json.Formatting.Indented)

            Dim byteArray = Encoding.UTF8.GetBytes(json)

            ' The whole body is written and the stream closed before GetResponse, which sends the
            ' request and waits for the reply.
            Dim dataStream = httpWebRequest.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()

            ' With ue_Silent False a modal box showing the login URL appears after the body is
            ' written and before the response is requested, so the call waits until the user
            ' dismisses it.
            If ue_Silent = False Then MessageBox.Show("ELOAPI_LOGIN: " &
                                                       "Url: " & ELOAPI_URL_Login,
                                                       "ELOAPI_LOGIN",
                                                       MessageBoxButtons.OK)

            ' GetResponse throws a WebException for error status codes such as 401 or 500, so
            ' those cases go to the Catch block and yield an empty ticket.
            httpWebResponse = DirectCast(httpWebRequest.GetResponse(), HttpWebResponse)

            If httpWebResponse.StatusCode = HttpStatusCode.Unauthorized Then
            End If

            ' The ticket is taken from the Set-Cookie header. Entries are split at ';' and ',',
            ' trimmed and then split at '=', and the first entry whose key is "ticket" in any case
            ' is returned. Attributes such as Path do not match.
            Dim cookies = httpWebResponse.Headers.Get("Set-Cookie")

            ' Example: the header "ticket=abc; Path=/; HttpOnly" splits into "ticket=abc",
            ' "Path=/" and "HttpOnly"; the first gives the pair ("ticket", "abc") and "abc" is
            ' returned. A ticket value that itself contains '=' is cut at that character. If no
            ' Set-Cookie header exists, cookies is Nothing and Split throws, which ends in the
            ' Catch block.
            For Each tmp_item As String In cookies.Split(New Char() {";"c, ","c})
                Dim tmp_kv() As String = tmp_item.Trim().Split("="c)
                If tmp_kv.Length >= 2 Then
                    If tmp_kv(0).ToLower() = "ticket" Then
                        strELOAPIticket = tmp_kv(1)
                        Return tmp_kv(1)
                    End If
                End If
            Next tmp_item
            ' Reached when no cookie entry has the key "ticket".
            Return ""
        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            ' The exception and the current stack trace go to Fehlermeldung; the method then
            ' reports failure only through the empty return value.
            Dim FM As New Fehlermeldung(ST, ex)
            Return ""
        Finally
            httpWebRequest = Nothing
            If Not httpWebResponse Is Nothing Then
                httpWebResponse.Close()
                httpWebResponse = Nothing
            End If
            ' Runs in Finally, so a logbook entry is written on success and on failure; the ticket
            ' is masked as "***" when one was obtained and left empty otherwise, so the ticket
            ' itself is not written to the log.
            Call SchreibeADLOGBUCH("DMSELO", "ELOAPI_LOGIN", If(strELOAPIticket <> "", "***", ""), "")
        End Try

    End Function

    ''' <summary>
    ''' Same login flow against an explicitly given base URL and credentials, for example to reach a
    ''' server other than the configured one. Timeout and language still come from GLDLLVar, and no
    ''' logbook entry is written.
    ''' </summary>
    Friend Function ELOAPI_LOGIN(ue_HTTPrequest As String,
                                            ue_HTTP_Benutzer As String,
                                            ue_HTTP_Passwort As String,
                                           Optional ue_Silent As Boolean = True) As String
        ELOAPI_LOGIN = ""

        Dim httpWebRequest As HttpWebRequest
        Dim httpWebResponse As HttpWebResponse
        Dim streamReader As StreamReader
        Dim strReturn As String = ""

        Try
            ' The caller's base URL replaces GLDLLVar.ELO_HTTPrequest; "/api/login" is appended
            ' unchanged.
            Dim ELOAPI_URL_Login As String = ue_HTTPrequest + "/api/login"

            httpWebRequest = DirectCast(WebRequest.Create(ELOAPI_URL_Login), HttpWebRequest)
            If GLDLLVar.ELO_RESTtimeout > 0 Then
                httpWebRequest.Timeout = GLDLLVar.ELO_RESTtimeout
            End If
            httpWebRequest.Method = "POST"
            httpWebRequest.ContentType = "application/json"

            Dim jsonLoginUser As New jsonELOAPI_LOGIN
            jsonLoginUser.username = ue_HTTP_Benutzer
            jsonLoginUser.password = ue_HTTP_Passwort

            If GLDLLVar.ELO_RESTlang.Trim() <> "" Then
                jsonLoginUser.lang = GLDLLVar.ELO_RESTlang.Trim()
            Else
                jsonLoginUser.lang = "de"
            End If

            Dim json As String = JsonConvert.SerializeObject(jsonLoginUser, Newtonsoft.Json.Formatting.Indented)

            Dim byteArray = Encoding.UTF8.GetBytes(json)

            Dim dataStream = httpWebRequest.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()

            If ue_Silent = False Then MessageBox.Show("ELOAPI_LOGIN: " &
                                                       "Url: " & ELOAPI_URL_Login,
                                                       "ELOAPI_LOGIN",
                                                       MessageBoxButtons.OK)

            httpWebResponse = DirectCast(httpWebRequest.GetResponse(), HttpWebResponse)

            If httpWebResponse.StatusCode = HttpStatusCode.Unauthorized Then
            End If

            Dim cookies = httpWebResponse.Headers.Get("Set-Cookie")
            Dim strStatus As String = ""

            ' Same Set-Cookie parsing as the parameterless overload: split at ';' and ',', trim,
            ' split at '=', and return the value of the first "ticket" key in any case.
            For Each tmp_item As String In cookies.Split(New Char() {";"c, ","c})
                Dim tmp_kv() As String = tmp_item.Trim().Split("="c)
                If tmp_kv.Length >= 2 Then
                    If tmp_kv(0).ToLower() = "ticket" Then
                        Return tmp_kv(1)
                    End If
                End If
            Next tmp_item
            ' No ticket cookie in the response leads to an empty result.
            Return ""
        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim FM As New Fehlermeldung(ST, ex)
            Return ""
        Finally
            httpWebRequest = Nothing
            If Not httpWebResponse Is Nothing Then
                httpWebResponse.Close()
                httpWebResponse = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Ends the session for the given ticket by POSTing to /api/logout with the ticket cookie and
    ''' no body. Every path returns an empty string, so callers cannot tell from the result whether
    ''' the logout succeeded.
    ''' </summary>
    Function ELOAPI_LOGOUT(ue_ELOAPIticket As String) As String
        ELOAPI_LOGOUT = ""

        Dim httpWebRequest As HttpWebRequest
        Dim httpWebResponse As HttpWebResponse

        Dim strReturn As String = ""

        Try
            Dim ELOAPI_URL_Logout As String = GLDLLVar.ELO_HTTPrequest & "/api/logout"

            httpWebRequest = DirectCast(WebRequest.Create(ELOAPI_URL_Logout), HttpWebRequest)
            If GLDLLVar.ELO_RESTtimeout > 0 Then
                httpWebRequest.Timeout = GLDLLVar.ELO_RESTtimeout
            End If
            ' The ticket travels as a raw Cookie header; no CookieContainer is used here or in the
            ' other methods.
            httpWebRequest.Headers.Add("Cookie", "ticket=" & ue_ELOAPIticket)

            httpWebRequest.Method = "POST"
            httpWebRequest.ContentType = "application/json"

            ' The response is fetched only to complete the request; it is closed in Finally
            ' without being read.
            httpWebResponse = DirectCast(httpWebRequest.GetResponse(), HttpWebResponse)

            Return ""

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim FM As New Fehlermeldung(ST, ex)
            Return ""
        Finally
            httpWebRequest = Nothing
            If Not httpWebResponse Is Nothing Then
                httpWebResponse.Close()
                httpWebResponse = Nothing
            End If
            ' Written in Finally on every path; a non-empty ticket is masked as "***".
            Call SchreibeADLOGBUCH("DMSELO", "ELOAPI_LOGOUT", If(ue_ELOAPIticket <> "", "***", ""), "")
        End Try

    End Function

    ''' <summary>
    ''' Reads the info document of one object and returns it deserialized through ue_FilesInfo.
    ''' Returns False without any request when no base URL is configured, and True once the response
    ''' has been parsed.
    ''' </summary>
    Function ELOAPI_GetObjectId(ByRef ue_ELOAPITicket As String,
                                ue_ObjectId As String,
                                ByRef ue_FilesInfo As GL.DMSELO.jsonELOAPI_FilesInfo) As Boolean
        ELOAPI_GetObjectId = False

        ''URL http://127.0.0.1:8080/livelink/api/files/22001/info gibt Daten zum Dokument zurück

        Dim httpWebRequest As HttpWebRequest
        Dim httpWebResponse As HttpWebResponse
        Dim streamReader As StreamReader

        Dim strURL As String = ""
        Dim strMaskName As String = ""
        Dim strRESTBody As String = ""
        Dim strPost As String = ""
        Dim strAction As String = ""
        Dim strRequestBody As String = ""
        Dim strReturn As String = ""


        Try

            If GLDLLVar.ELO_HTTPrequest <> "" Then  'then Abruf von Daten falls ELOAPI konfiguriert wurde

                ' Lazy login: because the ticket is ByRef, the new ticket is written back to the
                ' caller's variable and later calls with that variable skip the login.
                If ue_ELOAPITicket = "" Then
                    ue_ELOAPITicket = ELOAPI_LOGIN()
                End If

                ' The trimmed check also rejects a whitespace-only ticket; ELOAPI_LOGIN returns an
                ' empty string on failure.
                If ue_ELOAPITicket.Trim() = "" Then
                    Return False
                End If

                ' Example: ue_ObjectId "22001" gives base URL + "/api/files/22001/info"; the id is
                ' inserted without escaping.
                strURL = GLDLLVar.ELO_HTTPrequest + "/api/files/" & ue_ObjectId & "/info"

                httpWebRequest = DirectCast(WebRequest.Create(strURL), HttpWebRequest)
                ' No ELO_RESTtimeout is applied to this request, so the HttpWebRequest default
                ' timeout governs it.
                httpWebRequest.Headers.Add("Cookie", "ticket=" + ue_ELOAPITicket)
                httpWebRequest.Method = "GET"
                httpWebRequest.ContentType = "application/json"

                httpWebResponse = DirectCast(httpWebRequest.GetResponse(), HttpWebResponse)

                streamReader = New StreamReader(httpWebResponse.GetResponseStream())

                strReturn = streamReader.ReadToEnd()

                Dim ELOAPI_Datei_Info As DMSELO.jsonELOAPI_FilesInfo ' Elo Objekt Info


                ' Newtonsoft maps the JSON properties onto jsonELOAPI_FilesInfo by name.
                ELOAPI_Datei_Info = JsonConvert.DeserializeObject(Of GL.DMSELO.jsonELOAPI_FilesInfo)(strReturn)


                ' ue_FilesInfo is assigned only after parsing succeeds, so on an exception the
                ' caller's previous value stays in place.
                ue_FilesInfo = ELOAPI_Datei_Info

                Return True

            Else

                Return False

            End If

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim FM As New Fehlermeldung(ST, ex)
            Return False
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Calls a server-side function under /api/misc/functions with the object id as JSON and passes
    ''' the raw response text back through ue_TELLERIO_STATUS. Returns False if login or the call
    ''' fails.
    ''' </summary>
    Function ELOAPI_GetStatus(ByRef ue_ELOAPITicket As String,
                              ue_ObjectId As String,
                              ByRef ue_TELLERIO_STATUS As String) As Boolean
        ELOAPI_GetStatus = False

        Dim httpWebRequest As HttpWebRequest
        Dim httpWebResponse As HttpWebResponse
        Dim streamReader As StreamReader
        Dim strURL As String = ""
        Dim strRESTBody As String = ""
        Dim strPost As String = ""
        Dim strRequestBody As String = ""
        Dim strReturn As String = ""

        Try

            ' An object id of zero or less needs no lookup. The method returns True and leaves
            ' ue_TELLERIO_STATUS unchanged.
            If iBSInt(ue_ObjectId) <= 0 Then Return True

            If ue_ELOAPITicket = "" Then
                ue_ELOAPITicket = ELOAPI_LOGIN()
            End If

            ' A failed lazy login leaves the ticket empty or whitespace, and the method stops here
            ' without a request.
            If ue_ELOAPITicket.Trim() = "" Then
                Return False
            End If

            Dim jsonLinkDok As New jsonELOAPI_GetStatus
            ' The object id is sent as the string the caller passed, for example "22001", not as a
            ' number.
            jsonLinkDok.objId = ue_ObjectId

            Dim json As String = JsonConvert.SerializeObject(jsonLinkDok, Newtonsoft.Json.Formatting.Indented)

            ' The registered function is addressed by name in the URL path; the JSON body carries
            ' its argument.
            strURL = GLDLLVar.ELO_HTTPrequest + "/api/misc/functions/" & "RF_gallatia_tellerio_function_GetStatus" 'SCHNITTSTELLE/DATEN abhängige Notwendigkeits-Prüfung

            'Protokollierung (mittels ADLOGBUCH) Schreiben Zustand vor Übergabe
            If GLDLLVar.ELO_ProtokollErweitert = True Then
                ' With extended logging on, the request body is logged before sending, so an entry
                ' does not prove the call succeeded.
                Call SchreibeADLOGBUCH("DMSELO", "ELOAPI", "RF_gallatia_tellerio_function_GetStatus", json)
            End If

            httpWebRequest = DirectCast(WebRequest.Create(strURL), HttpWebRequest)
            If GLDLLVar.ELO_RESTtimeout > 0 Then
                httpWebRequest.Timeout = GLDLLVar.ELO_RESTtimeout
            End If

            httpWebRequest.Headers.Add("Cookie", "ticket=" & ue_ELOAPITicket)
            httpWebRequest.Method = "POST"
            httpWebRequest.ContentType = "application/json"

            ' Disposing the writer flushes its buffer and closes the request stream; the body has
            ' to be complete before GetResponse sends the request.
            Using sw As New IO.StreamWriter(httpWebRequest.GetRequestStream())
                sw.Write(json)
            End Using

            'REST-Call ausführend.Übergabe aller relevanten Laufparameter
            httpWebResponse = DirectCast(httpWebRequest.GetResponse(), HttpWebResponse)
            streamReader = New StreamReader(httpWebResponse.GetResponseStream())
            strReturn = streamReader.ReadToEnd()
            ' The body is passed on unparsed; interpreting the status text is left to the caller.
            ue_TELLERIO_STATUS = strReturn

            Return True

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim FM As New Fehlermeldung(ST, ex)
            Return False
        Finally
            ' Each of these locals starts as Nothing, so the checks cover failures that happen
            ' before the reader or response exists.
            If Not streamReader Is Nothing Then
                streamReader.Close()
                streamReader.Dispose()
            End If
            If Not httpWebResponse Is Nothing Then
                httpWebResponse.Close()
                httpWebResponse = Nothing
            End If
            If Not httpWebRequest Is Nothing Then
                httpWebRequest = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Uploads a local file as multipart/form-data into the folder ue_ParentOrdnerId with the given
    ''' name and mask and returns the id the server assigns to the new object, or -1 on any failure.
    ''' </summary>
    Function ELOAPI_DokumentAblegen(ByRef ue_ELOAPITicket As String,
                                    ue_DokumentenPfad As String,
                                    ue_ParentOrdnerId As String,
                                    ue_MaskId As String,
                                    ue_DokumentName As String) As Integer
        ELOAPI_DokumentAblegen = -1

        Dim httpWebRequest As HttpWebRequest
        Dim httpWebResponse As HttpWebResponse
        Dim streamReader As StreamReader
        Dim strURL As String = ""
        Dim requestContent As String = ""

        Dim strRESTBody As String = ""
        Dim strPost As String = ""
        Dim strAction As String = ""
        Dim strRequestBody As String = ""
        Dim strReturn As String = ""

        ' The boundary is 25 dashes followed by the current tick count in hex, so it changes from
        ' call to call; the multipart body is only well formed if this string does not occur
        ' inside the file bytes.
        Dim Boundary As String = "-------------------------" + DateTime.Now.Ticks.ToString("x")
        Dim ELOAPIProtokoll As String = ""

        Try
            'Boundary ######################################## ist für den HTML-Kopf vorgeschrieben

            If ue_ELOAPITicket = "" Then
                ue_ELOAPITicket = ELOAPI_LOGIN()
            End If

            ' Unlike the other methods, an empty ticket here shows a modal error box before
            ' returning -1, and no request is made.
            If ue_ELOAPITicket = "" Then
                MessageBox.Show("Kein Ticket übergeben.", "ELOAPI_DokumentAblegen", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If

            ' The POST goes to /api/files/ plus the parent folder id; the new document is created
            ' beneath that folder.
            strURL = GLDLLVar.ELO_HTTPrequest + "/api/files/" & ue_ParentOrdnerId 'Ziel-Ordner
            ELOAPIProtokoll = "Url: " & strURL & vbLf

            httpWebRequest = DirectCast(WebRequest.Create(strURL), HttpWebRequest)
            If GLDLLVar.ELO_RESTtimeout > 0 Then
                httpWebRequest.Timeout = GLDLLVar.ELO_RESTtimeout
            End If

            ' Special header for a file upload via the ELOrest
            httpWebRequest.Headers.Add("Cookie", "ticket=" & ue_ELOAPITicket)
            httpWebRequest.Method = "POST"
            httpWebRequest.ContentType = "multipart/form-data; boundary=" & Boundary

            ' Specify the boundary for multipart
            Dim Teil1 As String = "" 'Kopf

            'Build-up Request-String
            Teil1 = "--" & Boundary & vbCrLf
            ' Each form field is a boundary line, a Content-Disposition header, an empty line, the
            ' value and CRLF; the fields are name, maskId and file in that order.
            Teil1 = Teil1 & "Content-Disposition: form-data; name=""name""" & vbCrLf & vbCrLf
            Teil1 = Teil1 & ue_DokumentName & vbCrLf
            Teil1 = Teil1 & "--" & Boundary & vbCrLf
            Teil1 = Teil1 & "Content-Disposition: form-data; name=""maskId""" & vbCrLf & vbCrLf
            Teil1 = Teil1 & ue_MaskId & vbCrLf
            Teil1 = Teil1 & "--" & Boundary & vbCrLf
            ' Only the file name part of the path is sent, e.g. "C:\Ablage\Rechnung.pdf" becomes
            ' "Rechnung.pdf". After the blank line the raw file bytes follow directly.
            Teil1 = Teil1 & "Content-Disposition: form-data; name=""file""; filename=""" & Path.GetFileName(ue_DokumentenPfad) & """" & vbCrLf & vbCrLf

            Dim headerBytes As Byte() = Encoding.UTF8.GetBytes(Teil1)
            ' ELOAPIProtokoll collects the text parts for the optional log; the file content is
            ' represented only by a placeholder line.
            ELOAPIProtokoll = ELOAPIProtokoll & "Teil1: " & Teil1 & vbLf

            ' The whole file is read into memory; a missing or locked file throws and the method
            ' returns -1.
            Dim fileData As Byte() = My.Computer.FileSystem.ReadAllBytes(ue_DokumentenPfad)
            ELOAPIProtokoll = ELOAPIProtokoll & "Teil2: <Datei wird eingelesen>" & vbLf
            ' Teil1 is reused for the footer: CRLF ends the file part and the boundary followed by
            ' "--" closes the multipart body.
            Teil1 = vbCrLf 'Fuss
            Teil1 = Teil1 & "--" & Boundary & "--"
            Dim endFileBytes As Byte() = Encoding.UTF8.GetBytes(Teil1)
            ELOAPIProtokoll = ELOAPIProtokoll & "Teil3: " & Teil1 & vbLf

            ' The upper bound is total - 1, so the array holds exactly header + file + footer
            ' bytes; for 200 + 1000 + 30 that is 1230 bytes with indexes 0 to 1229.
            Dim dataStream As Byte() = New Byte(headerBytes.Length + fileData.Length + endFileBytes.Length + 1 - 1) {}
            headerBytes.CopyTo(dataStream, 0)
            ' The file bytes start right after the header, and the footer starts at header length
            ' + file length, so the three parts sit back to back.
            fileData.CopyTo(dataStream, headerBytes.Length)
            endFileBytes.CopyTo(dataStream, headerBytes.Length + fileData.Length)
            ELOAPIProtokoll = ELOAPIProtokoll & "<alle drei Teile werden als Bytestream zusammengefasst und übergeben>"
            Dim requestStream As Stream = httpWebRequest.GetRequestStream()
            requestStream.Write(dataStream, 0, dataStream.Length)
            requestStream.Close()

            ' Logged after the body has been sent but before the response is read.
            If GLDLLVar.ELO_ProtokollErweitert = True Then
                Call SchreibeADLOGBUCH("DMSELO", "ELOAPI", "ELOAPI_DokumentAblegen", ELOAPIProtokoll)
            End If

            'REST-Call ausführend.Übergabe aller relevanten Laufparameter
            httpWebResponse = DirectCast(httpWebRequest.GetResponse(), HttpWebResponse)
            streamReader = New StreamReader(httpWebResponse.GetResponseStream())
            strReturn = streamReader.ReadToEnd()

            Dim jsonELOAPIDokErg As GL.DMSELO.jsonELOAPI_DokumentAblegenErgebnis ' Elo Objekt 
            jsonELOAPIDokErg = JsonConvert.DeserializeObject(Of GL.DMSELO.jsonELOAPI_DokumentAblegenErgebnis)(strReturn)
            ' The id field of the response JSON becomes the result; an unparsable or empty
            ' response throws and yields -1.
            Return jsonELOAPIDokErg.id

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim FM As New Fehlermeldung(ST, ex)
            Return -1
        Finally
            If Not streamReader Is Nothing Then
                streamReader.Close()
                streamReader.Dispose()
            End If

            If Not httpWebResponse Is Nothing Then
                httpWebResponse.Close()
                httpWebResponse = Nothing
            End If
            If Not httpWebRequest Is Nothing Then
                httpWebRequest = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Calls a server-side function that receives the object id ue_Avise_ObjectId together with the
    ''' string ue_RNG_ObjectIds. A non-positive id returns True without a request; the response body
    ''' is never read.
    ''' </summary>
    Function ELOAPI_LinkAvise(ByRef ue_ELOAPITicket As String,
                                     ue_Avise_ObjectId As Integer,
                                     ue_RNG_ObjectIds As String) As Boolean
        ELOAPI_LinkAvise = False

        Dim httpWebRequest As HttpWebRequest
        Dim httpWebResponse As HttpWebResponse
        Dim streamReader As StreamReader
        Dim strURL As String = ""
        Dim strRESTBody As String = ""
        Dim strPost As String = ""
        Dim strRequestBody As String = ""
        Dim strReturn As String = ""

        Try

            If ue_Avise_ObjectId <= 0 Then Return True

            If ue_ELOAPITicket = "" Then
                ue_ELOAPITicket = ELOAPI_LOGIN()
            End If

            If ue_ELOAPITicket.Trim() = "" Then
                Return False
            End If

            Dim jsonLinkDok As New jsonELOAPI_LinkAvise
            jsonLinkDok.objId = ue_Avise_ObjectId
            ' The ids are sent as one string exactly as the caller built it; no splitting or
            ' checking happens here.
            jsonLinkDok.InvoiceIds = ue_RNG_ObjectIds

            Dim json As String = JsonConvert.SerializeObject(jsonLinkDok, Newtonsoft.Json.Formatting.Indented)

            strURL = GLDLLVar.ELO_HTTPrequest + "/api/misc/functions/" & "RF_gallatia_tellerio_function_LinkAvise" 'SCHNITTSTELLE/DATEN abhängige Notwendigkeits-Prüfung

            'Protokollierung (mittels ADLOGBUCH) Schreiben Zustand vor Übergabe
            If GLDLLVar.ELO_ProtokollErweitert = True Then
                ' With extended logging on, the JSON body is logged before the request is sent.
                Call SchreibeADLOGBUCH("DMSELO", "ELOAPI", "RF_gallatia_tellerio_function_LinkAvise", json)
            End If

            httpWebRequest = DirectCast(WebRequest.Create(strURL), HttpWebRequest)
            If GLDLLVar.ELO_RESTtimeout > 0 Then
                httpWebRequest.Timeout = GLDLLVar.ELO_RESTtimeout
            End If

            httpWebRequest.Headers.Add("Cookie", "ticket=" & ue_ELOAPITicket)
            httpWebRequest.Method = "POST"
            httpWebRequest.ContentType = "application/json"

            ' Disposing the writer completes the request body before GetResponse.
            Using sw As New IO.StreamWriter(httpWebRequest.GetRequestStream())
                sw.Write(json)
            End Using

            'REST-Call ausführend.Übergabe aller relevanten Laufparameter
            httpWebResponse = DirectCast(httpWebRequest.GetResponse(), HttpWebResponse)
            streamReader = New StreamReader(httpWebResponse.GetResponseStream())
            ' Success means only that GetResponse did not throw, i.e. the server answered with a
            ' success status.
            Return True

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim FM As New Fehlermeldung(ST, ex)
            Return False
        Finally
            If Not httpWebResponse Is Nothing Then
                httpWebResponse.Close()
                httpWebResponse = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Read-modify-write of an object's keywording: a GET loads the current fields, three of them
    ''' are overwritten from ue_ELOAPI_Regulierungsschreiben_Fields, and the whole object is sent
    ''' back with PATCH. Returns True once the PATCH is answered with a success status.
    ''' </summary>
    Function ELOAPI_Regulierungsschreiben(ByRef ue_ELOAPITicket As String,
                                            ue_ObjectId As Integer,
                                            ue_ELOAPI_Regulierungsschreiben_Fields As GL.DMSELO.jsonELOAPI_Regulierungsschreiben_Fields) As Boolean

        Dim httpWebRequest As HttpWebRequest
        Dim httpWebResponse As HttpWebResponse
        Dim streamReader As StreamReader
        Dim strURL As String = ""
        Dim strRESTBody As String = ""
        Dim strPost As String = ""
        Dim strRequestBody As String = ""
        Dim strReturn As String = ""

        Try

            If ue_ELOAPITicket = "" Then
                ue_ELOAPITicket = ELOAPI_LOGIN()
            End If

            If ue_ELOAPITicket.Trim() = "" Then
                Return False
            End If


            ' The integer id is converted to text by concatenation, e.g. 4711 gives
            ' "/api/files/4711/keywording".
            strURL = GLDLLVar.ELO_HTTPrequest + "/api/files/" & ue_ObjectId & "/keywording"

            httpWebRequest = DirectCast(WebRequest.Create(strURL), HttpWebRequest)
            If GLDLLVar.ELO_RESTtimeout > 0 Then
                httpWebRequest.Timeout = GLDLLVar.ELO_RESTtimeout
            End If

            httpWebRequest.Headers.Add("Cookie", "ticket=" + ue_ELOAPITicket)
            httpWebRequest.Method = "GET"
            httpWebRequest.ContentType = "application/json"

            'REST-Call ausführend.Übergabe aller relevanten Laufparameter
            httpWebResponse = DirectCast(httpWebRequest.GetResponse(), HttpWebResponse)
            streamReader = New StreamReader(httpWebResponse.GetResponseStream())
            strReturn = streamReader.ReadToEnd()

            ' The GET response is closed before the PATCH request is built, so the Finally block
            ' only has the PATCH response left to close.
            httpWebResponse.Close()
            httpWebResponse = Nothing

            Dim ELOAPI_Schlagworte As GL.DMSELO.jsonELOAPI_Regulierungsschreiben ' Elo Objekt fields
            ELOAPI_Schlagworte = JsonConvert.DeserializeObject(Of GL.DMSELO.jsonELOAPI_Regulierungsschreiben)(strReturn)

            ' All other values read by the GET stay as loaded; only the three fields below change.
            ' A response without fields makes this throw and the method returns False.
            With ELOAPI_Schlagworte.fields
                .TELLERIO_RECPNO = ue_ELOAPI_Regulierungsschreiben_Fields.TELLERIO_RECPNO
                .TELLERIO_AVISE_VENDOR_NAME = ue_ELOAPI_Regulierungsschreiben_Fields.TELLERIO_AVISE_VENDOR_NAME
                .TELLERIO_AVISE_VENDOR_NO = ue_ELOAPI_Regulierungsschreiben_Fields.TELLERIO_AVISE_VENDOR_NO
            End With

            ' The PATCH reuses the same URL and ticket; no ELO_RESTtimeout is applied to this
            ' second request.
            httpWebRequest = DirectCast(WebRequest.Create(strURL), HttpWebRequest)
            httpWebRequest.Headers.Add("Cookie", "ticket=" + ue_ELOAPITicket)
            httpWebRequest.Method = "PATCH"
            httpWebRequest.ContentType = "application/json"

            ' The full object from the GET, including the unchanged fields, is serialized as the
            ' PATCH body.
            Dim json As String = JsonConvert.SerializeObject(ELOAPI_Schlagworte, Newtonsoft.Json.Formatting.Indented)
            Dim byteArray = Encoding.UTF8.GetBytes(json)

            Dim dataStream = httpWebRequest.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()

            If GLDLLVar.ELO_ProtokollErweitert = True Then
                ' With extended logging on, the PATCH body is logged after it has been written and
                ' before the response arrives.
                Call SchreibeADLOGBUCH("DMSELO", "ELOAPI", "ELOAPI_Regulierungsschreiben", json)
            End If

            'REST-Call ausführend.Übergabe aller relevanten Laufparameter
            httpWebResponse = DirectCast(httpWebRequest.GetResponse(), HttpWebResponse)
            Return True

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim FM As New Fehlermeldung(ST, ex)
            Return False
        Finally
            If Not httpWebResponse Is Nothing Then
                httpWebResponse.Close()
                httpWebResponse = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Marks a booked invoice in the document-management system, using the first row of
    ''' ue_dtFIRECHBU after sorting by ID_LFDNR. It opens its own session and logs out both after
    ''' success and after an exception that follows a successful login. Returns True when there is
    ''' nothing to mark.
    ''' </summary>
    Function ELOAPI_SetInvoiceBooked(ue_dtFIRECHBU As System.Data.DataTable,
                                     ue_JOURNAL_NR_BUCH As Integer,
                                     ue_BELKR_BUCH As Integer,
                                     ue_USER_NR_BUCH As Integer,
                                     ue_LFD_NR_USER_BUCH As Integer) As Boolean

        Dim httpWebRequest As HttpWebRequest
        Dim httpWebResponse As HttpWebResponse
        Dim streamReader As StreamReader
        Dim strURL As String = ""
        Dim strRESTBody As String = ""
        Dim strPost As String = ""
        Dim strRequestBody As String = ""
        Dim strReturn As String = ""
        Dim TELLERIO_DMS_ObjId As String = ""
        Dim ELOAPItiicket As String = ""

        Try

            ' An empty table means nothing to mark, which counts as success.
            If ue_dtFIRECHBU.Rows.Count <= 0 Then
                Return True
            End If

            'IdentArchiv sortieren, da sonst die Buchungsbelege (z. B. für EDBS) eventuell nicht in der richtigen 
            'Reihenfolge sind (IdentArchiv 1 immer im Store mit MaxLFDNR, damit Splitting funktioniert
            ue_dtFIRECHBU.DefaultView.Sort = "ID_LFDNR ASC"

            ' The sort is set on the caller's table view and stays in effect after return. Only
            ' the first row of the view, with the lowest ID_LFDNR, is checked, and only archive
            ' idents beginning with "DMS-" are handled; any other value returns True without a
            ' request.
            If iBSStr(ue_dtFIRECHBU.DefaultView(0)("IDENT_ARCHIV")).StartsWith("DMS-") = False Then
                Return True
            End If

            ' Mid is 1-based, so starting at position 5 drops the four characters "DMS-":
            ' "DMS-12345  " becomes "12345" after TrimEnd.
            TELLERIO_DMS_ObjId = Mid(iBSStr(ue_dtFIRECHBU.DefaultView(0)("IDENT_ARCHIV")), 5).TrimEnd()

            ' A fresh login is made instead of taking a ticket from the caller, so this method
            ' manages the whole session lifetime itself.
            ELOAPItiicket = ELOAPI_LOGIN()
            If ELOAPItiicket.Trim() = "" Then
                Return False
            End If

            'REST-Call vorbereiten
            Dim jsonSetBooked As New jsonELOAPI_SetInvoiceBooked

            jsonSetBooked.objId = TELLERIO_DMS_ObjId
            jsonSetBooked.bookkeeper = GLDLLVar.Benutzername
            ' The "0000" format pads to at least four digits: 42 becomes "0042", while 12345 stays
            ' "12345".
            jsonSetBooked.accoutingJournalNo = ue_JOURNAL_NR_BUCH.ToString("0000")
            ' "N2" follows the current culture: 1234.5 becomes "1.234,50 €" under a German culture
            ' and "1,234.50 €" under en-US.
            jsonSetBooked.BookingAmount = iBSDbl(ue_dtFIRECHBU.DefaultView(0)("BETRAG_EU")).ToString("N2") & " €"
            ' .Date drops the time of day; the format gives two-digit day and month and a
            ' four-digit year separated by dots.
            jsonSetBooked.BookingDate = (ZeitMarke().Date).ToString("dd.MM.yyyy")

            Dim json As String = JsonConvert.SerializeObject(jsonSetBooked, Newtonsoft.Json.Formatting.Indented)

            strURL = GLDLLVar.ELO_HTTPrequest + "/api/misc/functions/" & "RF_gallatia_tellerio_function_SetInvoiceBooked" 'SCHNITTSTELLE/DATEN abhängige Notwendigkeits-Prüfung

            'Protokollierung (mittels ADLOGBUCH) Schreiben Zustand vor Übergabe
            If GLDLLVar.ELO_ProtokollErweitert = True Then
                Call SchreibeADLOGBUCH("DMSELO", "ELOAPI", "RF_gallatia_tellerio_function_SetInvoiceBooked", json)
            End If

            httpWebRequest = DirectCast(WebRequest.Create(strURL), HttpWebRequest)
            If GLDLLVar.ELO_RESTtimeout > 0 Then
                httpWebRequest.Timeout = GLDLLVar.ELO_RESTtimeout
            End If

            httpWebRequest.Headers.Add("Cookie", "ticket=" & ELOAPItiicket)
            httpWebRequest.Method = "POST"
            httpWebRequest.ContentType = "application/json"

            Using sw As New IO.StreamWriter(httpWebRequest.GetRequestStream())
                sw.Write(json)
            End Using

            'REST-Call ausführend.Übergabe aller relevanten Laufparameter
            httpWebResponse = DirectCast(httpWebRequest.GetResponse(), HttpWebResponse)
            streamReader = New StreamReader(httpWebResponse.GetResponseStream())
            strReturn = streamReader.ReadToEnd()
            ' The response is read before logging out; ELOAPI_LOGOUT handles its own errors, so a
            ' failed logout does not change the True result.
            ELOAPI_LOGOUT(ELOAPItiicket)

            Return True

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim FM As New Fehlermeldung(ST, ex)
            ' A non-empty ticket here means login succeeded before the exception, so the session
            ' is released; a failed login already returned False before the Try body went further.
            If ELOAPItiicket.Trim() <> "" Then ELOAPI_LOGOUT(ELOAPItiicket)
            Return False
        Finally
            ' Closes the function call's response on every path; the logout requests are closed
            ' inside ELOAPI_LOGOUT.
            If Not httpWebResponse Is Nothing Then
                httpWebResponse.Close()
                httpWebResponse = Nothing
            End If
        End Try

    End Function


End Module
