' Wraps four blocking HTTP GET calls to public web services: each builds a query URL, reads the
' whole response body and closes the response and reader in a Finally block. Eibe first reduces a
' tax number to digits and re-splits it into a layout chosen by a numeric code, then parses the
' reply as XML. Hole_Tageskurse returns raw XML text, PruefeAuslandUstID returns a parsed
' XmlDocument, and FeiertageAusInternet deserializes JSON into FTausInternet. Failure handling
' differs: Eibe lets exceptions reach the caller, the others return an empty string or Nothing.
' Three of them set ServicePointManager.SecurityProtocol, a process-wide setting, to TLS 1.2
' before connecting.
Imports System.Net
Imports System.IO
Imports System.Xml

Public Class HTTP_Request

    Public Sub New()

    End Sub

    ''' <summary>Wird ein xml aus EiberPART-Online erzeugen, bzw. zurückgeben</summary>
    Public Function Eibe(ByVal ue_user As String, ByVal ue_key As String, ByVal ue_bundesland As Integer, ByVal ue_steuer_nr As String, ByVal ue_sicherheits_nr As String) As XmlDocument
        ' Gets its result in three steps: normalise the tax number, send it with user, key,
        ' security number and code, then load the reply into an XmlDocument.
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing
        Dim reader As StreamReader = Nothing
        Dim SteuerNr As String = ""
        Dim cnntxt As String
        Dim strError As String
        Dim xmlDoc As XmlDocument

        ' Keeps only the characters 0 to 9, so "12/345/67890" becomes "1234567890"; an empty input
        ' leaves SteuerNr empty, while Nothing throws at .Length.
        For iii = 1 To ue_steuer_nr.Length
            If Mid(ue_steuer_nr, iii, 1) = "0" OrElse Mid(ue_steuer_nr, iii, 1) = "1" OrElse Mid(ue_steuer_nr, iii, 1) = "2" OrElse Mid(ue_steuer_nr, iii, 1) = "3" OrElse Mid(ue_steuer_nr, iii, 1) = "4" OrElse Mid(ue_steuer_nr, iii, 1) = "5" OrElse Mid(ue_steuer_nr, iii, 1) = "6" OrElse Mid(ue_steuer_nr, iii, 1) = "7" OrElse Mid(ue_steuer_nr, iii, 1) = "8" OrElse Mid(ue_steuer_nr, iii, 1) = "9" Then
                SteuerNr &= Mid(ue_steuer_nr, iii, 1)
            End If
        Next

        ' Codes 51, 52 and 53 are folded into 50 before formatting, so they get the 50 layout and
        ' are also sent as land=50.
        Select Case ue_bundesland
            Case 51, 52, 53
                ue_bundesland = 50
        End Select

        ' Re-splits the digit string at fixed positions; for 50, "12345678901" gives
        ' "123/4567/8901". Mid returns "" past the end, so short input keeps trailing separators
        ' (90 with "12345" gives "123/45/"), and codes not listed are sent as bare digits.
        Select Case ue_bundesland
            Case 28 ' Baden-Württemberg    Format Finanzamtnummer/Steuernummer (5/8) -> FFFFF--/--------
                SteuerNr = Mid(SteuerNr, 1, 5) & "/" & Mid(SteuerNr, 6)
            Case 90 ' Bayern   Format Finanzamtnummer/Steuernummer -> FFFFF--/--------  000/00000000 entfernen
                SteuerNr = Mid(SteuerNr, 1, 3) & "/" & Mid(SteuerNr, 4, 3) & "/" & Mid(SteuerNr, 7)
            Case 11 ' Berlin   Format Finanzamtnummer/Steuernummer -> FFFFF--/--------  00/000/00000 entfernen
                SteuerNr = Mid(SteuerNr, 1, 2) & "/" & Mid(SteuerNr, 3, 3) & "/" & Mid(SteuerNr, 6)
            Case 30 ' Brandenburg  Format (14)     000/000/00000
                SteuerNr = Mid(SteuerNr, 1, 3) & "/" & Mid(SteuerNr, 4, 3) & "/" & Mid(SteuerNr, 7)
            Case 24 ' Bremen   Format Finanzamtnummer-Steuernummer-x (1/8/1) -> F-SSSSSSSS-x    00+000+00000
                ' Codes 24, 26 and 21 use "+" as the separator instead of "/".
                SteuerNr = Mid(SteuerNr, 1, 2) & "+" & Mid(SteuerNr, 3, 3) & "+" & Mid(SteuerNr, 6)
            Case 22 ' Hamburg  Format Finanzamtnummer/Prüfziffer/Steuernummer (2/4/4) -> FFFF/P/SSSS    00/000/00000
                SteuerNr = Mid(SteuerNr, 1, 2) & "/" & Mid(SteuerNr, 3, 3) & "/" & Mid(SteuerNr, 6)
            Case 26 ' Hessen   Format Finanzamtnummer-Steuernummer-Prüfzeichen (3/4/1) -> FFF-SSSS-P   000+000+00000
                SteuerNr = Mid(SteuerNr, 1, 3) & "+" & Mid(SteuerNr, 4, 3) & "+" & Mid(SteuerNr, 7)
            Case 40 ' Mecklenburg-Vorpommern   Format Finanzamtnummer/Steuernummer/Prüfziffer (3/3/1) -> FFF/SSS/P   000/000/00000
                SteuerNr = Mid(SteuerNr, 1, 3) & "/" & Mid(SteuerNr, 4, 3) & "/" & Mid(SteuerNr, 7)
            Case 23 '  Niedersachsen  Format Finanzamtnummer/Steuernummer (2/8) -> FFFFF--/--------
                SteuerNr = Mid(SteuerNr, 1, 2) & "/" & Mid(SteuerNr, 3, 3) & "/" & Mid(SteuerNr, 6)
            Case 50 ' Nordrhein-Westfalen  Format Finanzamtnummer/Steuernummer (4/8) -> FFFFF--/--------
                SteuerNr = Mid(SteuerNr, 1, 3) & "/" & Mid(SteuerNr, 4, 4) & "/" & Mid(SteuerNr, 8)
            Case 27 ' Rheinland-Pfalz  Format Finanzamtnummer/Steuernummer/Identifikationsnummer/Prüfziffer (2/3/3/1) -> FF/SSS/NNN/P    00/000/00000
                SteuerNr = Mid(SteuerNr, 1, 2) & "/" & Mid(SteuerNr, 3, 3) & "/" & Mid(SteuerNr, 6)
            Case 10 ' Saarland Format Finanzamtnummer/Steuernummer (3/8) -> FFFFF--/--------
                SteuerNr = Mid(SteuerNr, 1, 3) & "/" & Mid(SteuerNr, 4, 3) & "/" & Mid(SteuerNr, 7)
            Case 32 ' Sachsen  Format (13)     000/000/00000
                SteuerNr = Mid(SteuerNr, 1, 3) & "/" & Mid(SteuerNr, 4, 3) & "/" & Mid(SteuerNr, 7)
            Case 31 ' Sachsen-Anhalt   Format Finanzamtnummer/Steuernummer (3/8) -> FFFFF--/--------
                SteuerNr = Mid(SteuerNr, 1, 3) & "/" & Mid(SteuerNr, 4, 3) & "/" & Mid(SteuerNr, 7)
            Case 21 ' Schleswig-Holstein   Format Finanzamtnummer-Steuernummer-Prüfzahl (2/3/1) -> FF-SSS-P
                SteuerNr = Mid(SteuerNr, 1, 2) & "+" & Mid(SteuerNr, 3, 3) & "+" & Mid(SteuerNr, 6)
            Case 41
                SteuerNr = Mid(SteuerNr, 1, 3) & "/" & Mid(SteuerNr, 4, 3) & "/" & Mid(SteuerNr, 7)
        End Select

        ' All values are concatenated into the query as given, and the code is padded to two
        ' digits, so 9 is sent as "09".
        cnntxt = "https://eibe.bff-online.de/eibe/eibeRPC?user=" & ue_user & "&key=" & ue_key & "&stnr=" & SteuerNr & "&sinr=" & ue_sicherheits_nr & "&land=" & ue_bundesland.ToString("00")
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        request = CType(System.Net.WebRequest.Create(cnntxt), System.Net.HttpWebRequest)
        ' The proxy is looked up again on every call; when GLDLLVar.Proxy is Nothing the request
        ' keeps its default proxy.
        iBSVariable.ErmittleProxy()
        If iBSVariable.GLDLLVar.Proxy IsNot Nothing Then
            request.Proxy = iBSVariable.GLDLLVar.Proxy
        End If
        ' There is no Catch here, so network and XML parse errors propagate to the caller after
        ' Finally has closed the stream; xmlDoc is only returned when loading succeeded.
        Try
            response = CType(request.GetResponse, System.Net.HttpWebResponse)
            reader = New StreamReader(response.GetResponseStream)
            strError = reader.ReadToEnd
            ' Every "&" is escaped before parsing so that bare ampersands in the reply do not stop
            ' LoadXml; an entity already present, such as "&lt;", then loads as the literal text
            ' "&lt;".
            strError = strError.Replace("&", "&amp;")
            xmlDoc = New XmlDocument
            xmlDoc.LoadXml(strError)
        Finally
            If response IsNot Nothing Then response.Close()
            If reader IsNot Nothing Then
                reader.Close()
                reader.Dispose()
            End If
        End Try

        Return xmlDoc

    End Function

    ''' <summary>Abfrage der Wechselkurse bei Ecb.de</summary>
    ''' <seealso cref="DBZugriff.GetGLWAEHR">GLWAEHR-Daten</seealso>
    ''' <remarks>Abfrage beim ECB und Rückgabe des XML-Wertes.</remarks>
    ''' <param name="ue_Art"><b>T</b>Tagesverfahren, oder <b>LETZTE90</b> , 90-Tage-Verfahren </param>
    Public Function Hole_Tageskurse(ByVal ue_Art As String) As String
        ' Any value other than "LETZTE90", compared case-insensitively, selects the daily file,
        ' including "T" or an empty string; Nothing throws at ToUpper before the request.
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing
        Dim reader As StreamReader = Nothing
        Dim strError As String
        Dim strUrl As String

        If ue_Art.ToUpper = "LETZTE90" Then
            strUrl = "http://www.ecb.europa.eu/stats/eurofxref/eurofxref-hist-90d.xml"
        Else
            strUrl = "http://www.ecb.europa.eu/stats/eurofxref/eurofxref-daily.xml"
        End If
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        ' The whole body is returned unparsed; strError holds the XML text, not an error message.
        Try
            request = CType(System.Net.WebRequest.Create(strUrl), System.Net.HttpWebRequest)
            response = CType(request.GetResponse, System.Net.HttpWebResponse)
            reader = New StreamReader(response.GetResponseStream)
            strError = reader.ReadToEnd

        Catch ex As Exception
            ' Every failure is swallowed and reported as "", so the caller cannot tell a failed
            ' download from an empty reply.
            strError = ""
        Finally
            If response IsNot Nothing Then response.Close()
            If reader IsNot Nothing Then
                reader.Close()
                reader.Dispose()
            End If
        End Try

        Return strError
    End Function

    ''' <summary>Prüft eingehende Ust-Id beim Bundeszentralamt für Steuern</summary>
    ''' <param name="ue_AuslandUstID">Zu prüfende Ust-ID</param>
    ''' <param name="ue_MeineUstID">Firmen bzw. eigene Ust-ID</param>
    ''' <returns>Wenn Aufruf OK, kommt ein XML vom BfS, wenn nicht NULL</returns>
    ''' <remarks>URL für Prüfung: <b>http://evatr.bff-online.de/evatrRPC</b> Parameter <i>UstId_1</i> und <i>UstId_2</i> 
    ''' UstId_1: Firmen bzw. eigene Ust-Id, UstId_2: Zu prüfende Nummer<br/>
    ''' Rückgabe ist XML-Liste</remarks>
    Public Function PruefeAuslandUstID(ByVal ue_MeineUstID As String, ByVal ue_AuslandUstID As String) As System.Xml.XmlDocument
        ' Sends the own ID trimmed and the ID to check untrimmed, with the optional name and
        ' address fields left empty, and streams the reply straight into XmlDocument.Load.
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing
        Dim reader As StreamReader = Nothing
        Dim strUrl As String
        Dim xtrResult As System.Xml.XmlDocument

        ' Built before the Try, so a Nothing ue_MeineUstID throws at Trim instead of returning
        ' Nothing.
        strUrl = "http://evatr.bff-online.de/evatrRPC?UstId_1=" & ue_MeineUstID.Trim & "&UstId_2=" & ue_AuslandUstID & "&Firmenname=&Ort=&PLZ=&Strasse=&Druck="
        Try
            request = CType(System.Net.WebRequest.Create(strUrl), System.Net.HttpWebRequest)
            iBSVariable.ErmittleProxy()
            If iBSVariable.GLDLLVar.Proxy IsNot Nothing Then
                request.Proxy = iBSVariable.GLDLLVar.Proxy
            End If
            response = CType(request.GetResponse, System.Net.HttpWebResponse)
            reader = New StreamReader(response.GetResponseStream)
            xtrResult = New XmlDocument
            xtrResult.Load(reader)

            ' Returning inside Try is fine because Load has already read the whole stream; Finally
            ' still closes the response and reader.
            Return xtrResult

        Catch ex As Exception
            ' Any failure, including a proxy lookup error or an unparsable reply, gives Nothing
            ' without the ampersand escaping Eibe applies.
            Return Nothing
        Finally
            If response IsNot Nothing Then response.Close()
            If reader IsNot Nothing Then
                reader.Close()
                reader.Dispose()
            End If
        End Try

    End Function

    ''' <summary>Feiertage bei api-feiertage.de suchen</summary>
    ''' <param name="ue_Jahr">Jahr, für das die Feiertage gelten sollen</param>
    ''' <returns>FeiertageAusInternet</returns>
    ''' <seealso cref="FTausInternetFeiertage"/>
    Public Function FeiertageAusInternet(ByVal ue_Jahr As Integer) As FTausInternet
        Dim request As HttpWebRequest = Nothing
        Dim response As HttpWebResponse = Nothing
        Dim reader As StreamReader = Nothing
        Dim strUrl As String = ""
        Dim strResponse As String = ""

        Try
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            ' Requests one year with all_states=true; Newtonsoft matches the JSON keys to the
            ' FTausInternet property names, leaving properties whose keys are absent as Nothing.
            strUrl = "https://get.api-feiertage.de?years=" & ue_Jahr.ToString() & "&all_states=true"
            request = CType(System.Net.WebRequest.Create(strUrl), System.Net.HttpWebRequest)
            response = CType(request.GetResponse, System.Net.HttpWebResponse)
            reader = New StreamReader(response.GetResponseStream)
            strResponse = reader.ReadToEnd

            Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of FTausInternet)(strResponse)

        Catch ex As Exception
            Dim st As New StackTrace()
            ' A Fehlermeldung is created from the current stack trace and the exception, and
            ' Nothing is then returned to the caller.
            Dim ei As New Fehlermeldung(st, ex, False, "")
            Return Nothing
        Finally
            If response IsNot Nothing Then response.Close()
            If reader IsNot Nothing Then
                reader.Close()
                reader.Dispose()
            End If
        End Try

    End Function

End Class
