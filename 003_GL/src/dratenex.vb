Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports System.Net
Imports System.Text

' *************************************************************************************************************************
' Modulname...: dratenex
' Zweck.......: Kontrool / Dratenex / ...
' Datum.......: 29.07.2021
' Versionen...: 1.0.0.0
' *************************************************************************************************************************

''' <summary>
''' This module talks to two services. dratenex_Interface takes sites and cost centres; dratenex_kontrool
''' returns devices and movements, which are stored in staging tables, and takes device numbers and
''' prices.
''' </summary>
Public Module dratenex

    ''' <summary>
    ''' Error pair used only by tabyakontroolLeseGeraetDirekt. Because it is a Structure, the
    ''' caller's copy changes only because that function takes it ByRef.
    ''' </summary>
    Public Structure structFehlertabya
        Public FehlerNr As Integer
        Public FText As String
        ''' <summary>
        ''' Resets the pair to FehlerNr 0 and an empty FText, which is the "no error" state that
        ''' callers test for after a call.
        ''' </summary>
        Public Sub Init()
            FehlerNr = 0
            FText = ""
        End Sub
    End Structure


    '**************************************************************************************************************************
    '
    ' Public Function GETtabyaInterfaceToken
    '
    ' Funktion zum Anmelden und Holen des Token für Interface DRATENEX Cloud
    '
    '**************************************************************************************************************************
    Public Function GETtabyaInterfaceToken(ByRef ue_FText As String) As String

        ' Logs in to dratenex_Interface with dratenex_User and dratenex_Password. It returns the token, or
        ' "" with ue_FText set, so callers test for "".
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim responseData As String = ""

        Try
            ue_FText = ""

            ' The login path is appended to the configured base address. An empty
            ' dratenex_Interface therefore yields the bare path "/account/login.json", and
            ' WebRequest.Create throws on it, which the Catch below turns into "" with the
            ' exception text.
            Dim address As String = iBSVariable.GLDLLVar.dratenex_Interface & "/account/login.json"
            ' ServicePointManager.SecurityProtocol is process-wide. Setting it here therefore also
            ' governs the later data requests in this module, which don't set it themselves, as
            ' well as any other HttpWebRequest made in the same process afterwards.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

            ' Create the web request  
            request = DirectCast(WebRequest.Create(address), HttpWebRequest)

            ' Set type to POST  
            request.Method = "POST"
            request.ContentType = "application/json"

            ' The body is the compact JSON of dratenexInterface_login, in the form
            ' {"username":"…","password":"…"}, and is written as UTF-8 bytes. The kontrool login
            ' sends the same object.
            Dim z_cls_dratenexInterface_login As New dratenexInterface_login
            z_cls_dratenexInterface_login.username = iBSVariable.GLDLLVar.dratenex_User
            z_cls_dratenexInterface_login.password = iBSVariable.GLDLLVar.dratenex_Password
            Dim z_JSON_Decode As String = Newtonsoft.Json.JsonConvert.SerializeObject(z_cls_dratenexInterface_login, Newtonsoft.Json.Formatting.None)
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(z_JSON_Decode)
            Dim str As IO.Stream = request.GetRequestStream()
            str.Write(byteArray, 0, byteArray.Length)
            str.Close()

            '
            ' Get response  
            '
            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
            End If

            ' Get the response stream into a reader  
            reader = New IO.StreamReader(response.GetResponseStream())

            ' Read the whole contents and return as a string  
            responseData = reader.ReadToEnd()
            ' The answer is read as {"status":…,"result":{"token":…,"message":…}}. If result is
            ' absent, reading result.token or result.message throws, and the Catch reports the
            ' exception text instead of the login message.
            Dim objDratenexLoginResult As dratenexInterface_loginResult = Newtonsoft.Json.JsonConvert.DeserializeObject(Of dratenexInterface_loginResult)(responseData)
            If objDratenexLoginResult.status = "OK" Then
                Return objDratenexLoginResult.result.token
            Else
                ue_FText = "Fehler bei der Anmeldung: [" & objDratenexLoginResult.result.message & "]"
                Return ""
            End If

        Catch ex As Exception
            ' HttpWebRequest.GetResponse throws a WebException for error status codes such as 401
            ' or 500, so a refused login normally ends here, with ex.Message in ue_FText and ""
            ' returned.
            ue_FText = ex.Message
            Return ""
        Finally
            ' Closing the reader and the response releases the connection back to the pool.
            ' Setting request to Nothing only drops the local reference.
            If reader IsNot Nothing Then reader.Close()
            If response IsNot Nothing Then response.Close()
            If request IsNot Nothing Then request = Nothing
        End Try

    End Function

    ''**************************************************************************************************************************
    ''
    '' Public Function GETtabyakontroolToken
    ''
    '' Funktion zum Anmelden und Holen des Token für Interface DRATENEX kontrool
    ''
    ''**************************************************************************************************************************
    Public Function GETtabyakontroolToken(ByRef ue_FText As String) As String

        ' Logs in to dratenex_kontrool with the same user and password as the interface login. It
        ' returns the token, or "" with ue_FText set.
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim responseData As String = ""

        Try
            ue_FText = ""

            ' The kontrool service has its own login path under the other base address, but it
            ' takes the same user and password as the interface service.
            Dim address As String = iBSVariable.GLDLLVar.dratenex_kontrool & "/rest/login"
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

            ' Create the web request  
            request = DirectCast(WebRequest.Create(address), HttpWebRequest)

            ' Set type to POST  
            request.Method = "POST"
            request.ContentType = "application/json"

            Dim z_cls_dratenexInterface_login As New dratenexInterface_login
            z_cls_dratenexInterface_login.username = iBSVariable.GLDLLVar.dratenex_User
            z_cls_dratenexInterface_login.password = iBSVariable.GLDLLVar.dratenex_Password
            Dim z_JSON_Decode As String = Newtonsoft.Json.JsonConvert.SerializeObject(z_cls_dratenexInterface_login, Newtonsoft.Json.Formatting.None)
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(z_JSON_Decode)
            Dim str As IO.Stream = request.GetRequestStream()
            str.Write(byteArray, 0, byteArray.Length)
            str.Close()

            '
            ' Get response  
            '
            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
            End If

            ' Get the response stream into a reader  
            reader = New IO.StreamReader(response.GetResponseStream())


            ' Read the whole contents and return as a string  
            responseData = reader.ReadToEnd()
            ' This answer is a flat {"token":…} object. In Visual Basic, a Nothing string compares
            ' equal to "", so a missing token property also takes the error branch, while a body
            ' of "null" makes the object Nothing and throws on .token, ending in the Catch.
            Dim objDratenexLoginResult As tabyakontrool_token = Newtonsoft.Json.JsonConvert.DeserializeObject(Of tabyakontrool_token)(responseData)
            If objDratenexLoginResult.token <> "" Then
                Return objDratenexLoginResult.token
            Else
                ue_FText = "Fehler bei der Anmeldung"
                Return ""
            End If

        Catch ex As Exception
            ue_FText = ex.Message
            Return ""
        Finally
            If reader IsNot Nothing Then reader.Close()
            If response IsNot Nothing Then response.Close()
            If request IsNot Nothing Then request = Nothing
        End Try

    End Function


    '**************************************************************************************************************************
    '
    ' Private Function dratenexBoolean
    '
    '**************************************************************************************************************************
    Private Function dratenexBoolean(ByVal ue_dratenex As String) As String
        ' Maps a service flag to "T" or "F". For example, "True", "TRUE" and "1" give "T", while
        ' "yes", " true" with a space, and "0" give "F". A Nothing input throws on ToLower and is
        ' caught, giving "F".
        Try
            If ue_dratenex.ToLower = "true" OrElse ue_dratenex.ToLower = "1" Then
                Return "T"
            Else
                Return "F"
            End If
        Catch ex As Exception
            Return "F"
        End Try
    End Function
    '**************************************************************************************************************************
    '
    ' Private Function dratenexDouble
    '
    '**************************************************************************************************************************
    Private Function dratenexDouble(ByVal ue_dratenex As String) As Double
        ' Every dot is turned into a comma before the text goes to GLModule.iBSDbl, so "12.5" is
        ' passed as "12,5". Any exception, including one from a Nothing input, yields 0.
        Try
            Return GLModule.iBSDbl(ue_dratenex.Replace(".", ","))
        Catch ex As Exception
            Return 0
        End Try
    End Function


    '**************************************************************************************************************************
    '
    ' Public Function dratenexInterfaceBaustelleListe
    '
    ' Liste der Kostenstellen aus DRATENEX Cloud
    '
    '**************************************************************************************************************************
    Public Function dratenexInterfaceBaustelleListe(ByRef ue_FText As String) As DataTable

        ' Logs in, then reads all cost centres into a table with the columns DRATENEX_ID, BST and
        ' TEXT. ue_FText carries the reason whenever Nothing is returned.
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim responseData As String = ""
        Dim ds As New DataSet
        Dim token As String = ""

        Try
            ue_FText = ""

            ' This function takes no token parameter and logs in on every call. A failed login
            ' returns Nothing with the login's reason already in ue_FText.
            token = GETtabyaInterfaceToken(ue_FText)
            If token = "" Then
                Return Nothing
            End If

            ' The cost-centre list is fetched with GET from the interface service under the same
            ' token header as the upsert.
            Dim address As String = iBSVariable.GLDLLVar.dratenex_Interface & "/interfaces/projects/integrityCostcenters.json"
            request = DirectCast(WebRequest.Create(address), HttpWebRequest)
            ' Calls to the dratenex_Interface service carry the token in X-Authorization. The
            ' kontrool calls below put it in Authorization.
            request.Headers.Add("X-Authorization", "Bearer " & token)
            request.Method = "GET"
            request.ContentType = "application/json"

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
            End If

            reader = New IO.StreamReader(response.GetResponseStream())
            responseData = reader.ReadToEnd()
            ' A body of "null" leaves objListe as Nothing, and the status test below then throws,
            ' so the caller gets Nothing and the exception text.
            Dim objListe As dratenexInterface_KostenstelleListe = Newtonsoft.Json.JsonConvert.DeserializeObject(Of dratenexInterface_KostenstelleListe)(responseData)

            Dim dt As New DataTable
            ' DRATENEX_ID is typed Long here, unlike the string ids in the device list further
            ' down. dt.Rows.Add converts the value from GLModule.iBSLng into that column type.
            dt.Columns.Add("DRATENEX_ID", GetType(Long))
            dt.Columns.Add("BST", GetType(String))
            dt.Columns.Add("TEXT", GetType(String))
            ' When status is anything but "OK", the function still returns the empty three-column
            ' table, with ue_FText left "". Callers therefore cannot tell a refused request from
            ' an empty list by the return value alone.
            If objListe.status = "OK" Then
                For i As Integer = 0 To objListe.result.Length - 1
                    ' The id arrives as a string and is converted with telleRioLng into the Long
                    ' column DRATENEX_ID.
                    dt.Rows.Add(GLModule.iBSLng(objListe.result(i).id), GLModule.iBSStr(objListe.result(i).costcentre), GLModule.iBSStr(objListe.result(i).structure))
                Next
            End If
            Return dt

        Catch ex As Exception
            ' Any failure after login, including a WebException from GetResponse, returns Nothing
            ' with only the exception message. Unlike the update functions, no address is appended
            ' here.
            ue_FText = ex.Message
            Return Nothing
        Finally
            If response IsNot Nothing Then response.Close()
        End Try

    End Function


    '**************************************************************************************************************************
    '
    ' Public Function dratenexInterfaceBaustelleUpdate
    '
    ' Baustelle an DRATENEX Cloud übertragen
    '
    '**************************************************************************************************************************
    Public Function dratenexInterfaceBaustelleUpdate(ByVal ue_FIRMA As Integer, ByVal ue_DEB As Long, ByVal ue_BST As Long, ByRef ue_FText As String, Optional ByRef ue_dratenexToken As String = "") As Boolean

        ' Sends one construction site from GEBST to dratenex_Interface, then stores the returned id
        ' and the DRATENEX_OK marker on the row. The ByRef token is reused if given and filled in if
        ' not.
        Dim cnn As OdbcConnection = Nothing
        Dim cmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim token As String = ""
        Dim method As String = ""
        Dim address As String = ""
        Dim responseData As String = ""
        Dim neu As Boolean = False
        Dim bauleiter As String = ""

        Try
            ue_FText = ""

            ' With no dratenex_Interface configured, there is nothing to send, and the function
            ' reports success.
            If iBSVariable.GLDLLVar.dratenex_Interface = "" Then
                Return True
            End If

            ' GEBST is read through cnnStrgGEIBS, while the BBKSTK variant below uses
            ' cnnStrgDBIBS. Fill and Update open and close the still-closed connection themselves,
            ' so no explicit Open is needed here.
            cnn = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgGEIBS)
            cmd = New OdbcCommand
            cmd.Connection = cnn
            cmd.CommandText = "SELECT * FROM GEBST WHERE FIRMA = ?   AND DEB = ?   AND BST = ?"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            cmd.Parameters.Add("DEB", OdbcType.Numeric).Value = ue_DEB
            cmd.Parameters.Add("BST", OdbcType.Numeric).Value = ue_BST
            da = New OdbcDataAdapter(cmd)
            Dim cb As New OdbcCommandBuilder(da)
            ' OdbcCommandBuilder derives the UPDATE from the SELECT * schema, which requires the
            ' table to expose a primary key or unique column. Passing True makes the parameter
            ' names follow the column names.
            da.UpdateCommand = cb.GetUpdateCommand(True)
            da.Fill(dt)

            ' No row, more than one row, or DRATENEX_NEIN = "J" all count as nothing to send. The
            ' function then returns True without logging in.
            If dt.Rows.Count <> 1 OrElse GLModule.iBSStr(dt.Rows(0)("DRATENEX_NEIN")) = "J" Then
                Return True
            End If

            ' The BBKSTK row is looked up with the site number BST in the second argument. When
            ' that row exists and its KZ_BUCSP flag is set, the site is skipped as well, again
            ' returning True without any login.
            Dim rowKST As DataRow = DBZugriff.GetBBKSTK_1ROW(ue_FIRMA, ue_BST)
            If rowKST IsNot Nothing AndAlso GLModule.iBSBool(rowKST("KZ_BUCSP")) Then
                Return True
            End If

            Dim z_FText As String = ""
            ' ue_dratenexToken lets a caller log in once per batch. The first call stores the token
            ' in the caller's variable, and later calls reuse it. If login fails, the function
            ' returns False; the login text stays in z_FText and ue_FText is left empty.
            If ue_dratenexToken = "" Then
                token = GETtabyaInterfaceToken(z_FText)
                ue_dratenexToken = token
            Else
                token = ue_dratenexToken
            End If
            If token = "" Then
                Return False
            End If

            If GLModule.iBSStr(dt.Rows(0)("DRATENEX_OK")) = "" Then
                neu = True
            Else
                neu = False
            End If

            ' New and already-sent sites go to the same upsert endpoint with POST. The service's
            ' answer supplies the id that is written back, whatever DRATENEX_OK held before.
            method = "POST"
            address = iBSVariable.GLDLLVar.dratenex_Interface & "/interfaces/projects/upsert.json"
            request = DirectCast(WebRequest.Create(address), HttpWebRequest)
            request.Headers.Add("X-Authorization", "Bearer " & token)
            request.Method = method
            request.ContentType = "application/json"
            request.Accept = "application/json"

            Dim objKostenstelle As New dratenexInterface_Kostenstelle
            ' The cost-centre key sent to the service is the site number BST as text. The label is
            ' TEXT1 with trailing blanks removed.
            objKostenstelle.costcentre = GLModule.iBSStr(dt.Rows(0)("BST"))
            objKostenstelle.structure = GLModule.iBSStr(dt.Rows(0)("TEXT1")).TrimEnd()
            ' Only for this customer key is the site manager name fetched from GETEXTE, group
            ' "XM", keyed by the site's SKRIT value. If that lookup fails, the helper returns ""
            ' and the reason stays in z_FText, and "" is still sent, because only Nothing would be
            ' left out of the JSON.
            If iBSVariable.GLDLLVar.KundenKuerzel = "DRALENOR_HAMM" Then
                bauleiter = dratenexInterfaceBaustelleUpdate_LeseGETEXTE(ue_FIRMA, "XM", GLModule.iBSStr(dt.Rows(0)("SKRIT")), z_FText)
                objKostenstelle.bauleiter = bauleiter
            End If
            ' For that customer, finished is set to "#IGNORE#", which equals the property's
            ' DefaultValue, so the field is left out of the request entirely. Elsewhere, a filled
            ' BAUENDE is sent formatted as year-month-day with hyphens, and an empty BAUENDE is
            ' sent as "finished":"".
            If iBSVariable.GLDLLVar.KundenKuerzel = "DRALENOR_HAMM" Then
                objKostenstelle.finished = "#IGNORE#"
            ElseIf GLModule.iBSStr(dt.Rows(0)("BAUENDE")) <> "" Then
                objKostenstelle.finished = GLModule.iBSDate(dt.Rows(0)("BAUENDE")).ToString("yyyy-MM-dd")
            Else
                objKostenstelle.finished = ""
            End If
            ' A postal code that converts to 0 matches the DefaultValue of city_postalcode and is
            ' omitted. housenumber and address_additional are always "#IGNORE#" and are therefore
            ' never sent from this function.
            objKostenstelle.city_postalcode = GLModule.iBSInt(dt.Rows(0)("PLZ"))
            objKostenstelle.city_name = GLModule.iBSStr(dt.Rows(0)("ORT")).TrimEnd()
            objKostenstelle.street = GLModule.iBSStr(dt.Rows(0)("STRASSE")).TrimEnd()
            objKostenstelle.housenumber = "#IGNORE#"
            objKostenstelle.address_additional = "#IGNORE#"

            Dim settings As New Newtonsoft.Json.JsonSerializerSettings
            ' With DefaultValueHandling.Ignore, every property whose value equals its
            ' DefaultValueAttribute, or the type default where there is none, is dropped. For
            ' example, lat and lng at 0.0, polier at Nothing and the "#IGNORE#" fields never
            ' appear in the JSON.
            settings.DefaultValueHandling = Newtonsoft.Json.DefaultValueHandling.Ignore
            Dim json As String = Newtonsoft.Json.JsonConvert.SerializeObject(objKostenstelle, Newtonsoft.Json.Formatting.None, settings)
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(json)
            Dim str As IO.Stream = request.GetRequestStream()
            str.Write(byteArray, 0, byteArray.Length)
            str.Close()

            ' A non-success status makes GetResponse throw, and the Catch returns False with the
            ' address appended, so only a success response reaches the parsing below.
            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
            End If

            ' The upsert answer is decoded with Encoding.Default, the system code page on .NET
            ' Framework, not with UTF-8. Only status and result.id are used from it.
            reader = New IO.StreamReader(response.GetResponseStream(), Encoding.Default)
            responseData = reader.ReadToEnd()

            settings = New Newtonsoft.Json.JsonSerializerSettings
            ' NullValueHandling.Ignore skips JSON nulls while deserializing. Without it, a null in
            ' finished, created, modified, lat, lng or id would throw, because those are
            ' value-type properties.
            settings.NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore
            Dim objResult As dratenexInterface_KostenstelleResult = Newtonsoft.Json.JsonConvert.DeserializeObject(Of dratenexInterface_KostenstelleResult)(responseData, settings)
            If objResult.status = "OK" Then
                ' The service id, the "J" marker and the current user and time from
                ' GLModule.ZeitMarke are set on the single GEBST row. They are stored only after
                ' status "OK".
                dt.Rows(0)("DRATENEX_ID") = objResult.result.id
                dt.Rows(0)("DRATENEX_OK") = "J"
                dt.Rows(0)("DRATENEX_OK_USER") = iBSVariable.GLDLLVar.Benutzer
                dt.Rows(0)("DRATENEX_OK_DAT") = GLModule.ZeitMarke()
                ' The change is logged before da.Update. At that point the row still carries its
                ' original and its new values, and da.Update accepts the changes once it has
                ' written them.
                VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(ue_FIRMA, iBSVariable.GLDLLVar.Benutzer, "dratenexUpdateBaustelle", "GEBST", dt, Nothing)
                da.Update(dt)

                ' The label request goes out only for this customer key and only after the GEBST
                ' row has been saved. It uses the same token and the site number in the URL, sends
                ' {"labelId":"1"}, and reads the answer without evaluating it.
                If iBSVariable.GLDLLVar.KundenKuerzel = "???" Then
                    method = "POST"
                    address = iBSVariable.GLDLLVar.dratenex_Interface & "/interfaces/projects/setLabel/" & GLModule.iBSStr(dt.Rows(0)("BST")) & ".json"
                    request = DirectCast(WebRequest.Create(address), HttpWebRequest)
                    request.Headers.Add("X-Authorization", "Bearer " & token)
                    request.Method = method
                    request.ContentType = "application/json"
                    request.Accept = "application/json"

                    Dim objSetLabel As New dratenexInterface_KostenstelleSetLabel
                    objSetLabel.labelId = "1"
                    settings = New Newtonsoft.Json.JsonSerializerSettings
                    settings.DefaultValueHandling = Newtonsoft.Json.DefaultValueHandling.Ignore
                    json = Newtonsoft.Json.JsonConvert.SerializeObject(objSetLabel, Newtonsoft.Json.Formatting.None, settings)
                    byteArray = Encoding.UTF8.GetBytes(json)
                    str = request.GetRequestStream()
                    str.Write(byteArray, 0, byteArray.Length)
                    str.Close()

                    ' The first response is closed before the second request replaces the
                    ' variable, so its connection is released. The Finally block then closes only
                    ' the label response.
                    response.Close()
                    response = DirectCast(request.GetResponse(), HttpWebResponse)

                    If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                    End If

                    reader = New IO.StreamReader(response.GetResponseStream(), Encoding.Default)
                    responseData = reader.ReadToEnd()
                End If
            Else
                ' A status other than "OK" leaves the GEBST row untouched, but the function still
                ' returns True, with this text in ue_FText. Callers have to check ue_FText as well
                ' as the result.
                ue_FText = "Fehler beim Update dratenex [status=" & objResult.status & "]"
            End If

            Return True

        Catch ex As Exception
            ' The address is appended in brackets. A failure before any address is set, such as a
            ' database error, ends with " []".
            ue_FText = ex.Message & " [" & address & "]"
            Return False
        Finally
            ' The Finally block runs after every Return in the Try block, including the early True
            ' returns, so the table, adapter, connection and command are disposed on every path.
            If response IsNot Nothing Then response.Close()
            dt.Dispose()
            If da IsNot Nothing Then da.Dispose()
            If cnn IsNot Nothing Then
                If cnn.State <> ConnectionState.Closed Then cnn.Close()
                cnn.Dispose()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Function


    '**************************************************************************************************************************
    '
    ' Public Function dratenexInterfaceBaustelleUpdateBEBU
    '
    ' Kostenstelle (BEBU) an DRATENEX Cloud übertragen
    '
    '**************************************************************************************************************************
    Public Function dratenexInterfaceBaustelleUpdateBEBU(ByVal ue_FIRMA As Integer, ByVal ue_KST As Long, ByRef ue_FText As String, Optional ByRef ue_dratenexToken As String = "") As Boolean

        ' This is the BBKSTK variant: it sends one cost centre by KST and stores the returned id
        ' and DRATENEX_OK on that row. Token handling is the same as for sites.
        Dim cnn As OdbcConnection = Nothing
        Dim cmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim token As String = ""
        Dim method As String = ""
        Dim address As String = ""
        Dim responseData As String = ""
        Dim neu As Boolean = False

        Try
            ue_FText = ""

            If iBSVariable.GLDLLVar.dratenex_Interface = "" Then
                Return True
            End If

            ' BBKSTK comes from the database reached through cnnStrgDBIBS, unlike GEBST and
            ' GETEXTE.
            cnn = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            cmd = New OdbcCommand
            cmd.Connection = cnn
            cmd.CommandText = "SELECT * FROM BBKSTK WHERE FIRMA = ?   AND KST = ?"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            cmd.Parameters.Add("KST", OdbcType.Numeric).Value = ue_KST
            da = New OdbcDataAdapter(cmd)
            Dim cb As New OdbcCommandBuilder(da)
            da.UpdateCommand = cb.GetUpdateCommand(True)
            da.Fill(dt)

            ' A missing row or a duplicate row for the same FIRMA and KST counts as nothing to
            ' send and returns True without a login.
            If dt.Rows.Count <> 1 Then
                Return True
            End If

            ' A cost centre with KZ_BUCSP or KZ_VERDI set is skipped silently, returning True,
            ' before any token is fetched.
            If GLModule.iBSBool(dt.Rows(0)("KZ_BUCSP")) OrElse GLModule.iBSBool(dt.Rows(0)("KZ_VERDI")) Then
                Return True
            End If

            Dim z_FText As String = ""
            ' Token handling mirrors the site update: a ByRef token that is already filled is
            ' reused, an empty one is filled by a fresh interface login, and a failed login
            ' returns False with ue_FText still "".
            If ue_dratenexToken = "" Then
                token = GETtabyaInterfaceToken(z_FText)
                ue_dratenexToken = token
            Else
                token = ue_dratenexToken
            End If
            If token = "" Then
                Return False
            End If

            If GLModule.iBSStr(dt.Rows(0)("DRATENEX_OK")) = "" Then
                neu = True
            Else
                neu = False
            End If

            method = "POST"
            address = iBSVariable.GLDLLVar.dratenex_Interface & "/interfaces/projects/upsert.json"
            request = DirectCast(WebRequest.Create(address), HttpWebRequest)
            request.Headers.Add("X-Authorization", "Bearer " & token)
            request.Method = method
            request.ContentType = "application/json"
            request.Accept = "application/json"

            Dim objKostenstelle As New dratenexInterface_Kostenstelle
            ' The key sent is KST as text, and the label is TEXT3 with trailing blanks removed.
            objKostenstelle.costcentre = GLModule.iBSStr(dt.Rows(0)("KST"))
            objKostenstelle.structure = GLModule.iBSStr(dt.Rows(0)("TEXT3")).TrimEnd()
            ' The BAUENDE handling matches the site update for other customers. Filled values go
            ' out as year-month-day, and an empty value goes out as "finished":"".
            If GLModule.iBSStr(dt.Rows(0)("BAUENDE")) <> "" Then
                objKostenstelle.finished = GLModule.iBSDate(dt.Rows(0)("BAUENDE")).ToString("yyyy-MM-dd")
            Else
                objKostenstelle.finished = ""
            End If

            ' No address fields are assigned in this variant. city_postalcode stays 0 and is
            ' omitted, while city_name, street, housenumber and address_additional stay Nothing,
            ' which does not match their "#IGNORE#" default, so they are not dropped by that rule.
            Dim settings As New Newtonsoft.Json.JsonSerializerSettings
            settings.DefaultValueHandling = Newtonsoft.Json.DefaultValueHandling.Ignore
            Dim json As String = Newtonsoft.Json.JsonConvert.SerializeObject(objKostenstelle, Newtonsoft.Json.Formatting.None, settings)
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(json)
            Dim str As IO.Stream = request.GetRequestStream()
            str.Write(byteArray, 0, byteArray.Length)
            str.Close()

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
            End If

            reader = New IO.StreamReader(response.GetResponseStream(), Encoding.Default)
            responseData = reader.ReadToEnd()

            settings = New Newtonsoft.Json.JsonSerializerSettings
            settings.NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore
            Dim objResult As dratenexInterface_KostenstelleResult = Newtonsoft.Json.JsonConvert.DeserializeObject(Of dratenexInterface_KostenstelleResult)(responseData, settings)
            If objResult.status = "OK" Then
                dt.Rows(0)("DRATENEX_ID") = objResult.result.id
                dt.Rows(0)("DRATENEX_OK") = "J"
                dt.Rows(0)("DRATENEX_OK_USER") = iBSVariable.GLDLLVar.Benutzer
                dt.Rows(0)("DRATENEX_OK_DAT") = GLModule.ZeitMarke()
                ' The change log entry uses its own tag, "dratenexUpdateBaustelleBEBU", and table
                ' name BBKSTK, so BEBU and site pushes can be told apart in the log.
                VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(ue_FIRMA, iBSVariable.GLDLLVar.Benutzer, "dratenexUpdateBaustelleBEBU", "BBKSTK", dt, Nothing)
                da.Update(dt)

                ' By this point the BBKSTK row has already been saved. An exception from the label
                ' call below makes the function return False, even though DRATENEX_OK is already "J".
                If iBSVariable.GLDLLVar.KundenKuerzel = "RENDAVIO" Then
                    method = "POST"
                    address = iBSVariable.GLDLLVar.dratenex_Interface & "/interfaces/projects/setLabel/" & GLModule.iBSStr(dt.Rows(0)("KST")) & ".json"
                    request = DirectCast(WebRequest.Create(address), HttpWebRequest)
                    request.Headers.Add("X-Authorization", "Bearer " & token)
                    request.Method = method
                    request.ContentType = "application/json"
                    request.Accept = "application/json"

                    Dim objSetLabel As New dratenexInterface_KostenstelleSetLabel
                    ' For this customer key, the label sent is "3" and the URL carries the KST.
                    ' Its answer is read but not evaluated.
                    objSetLabel.labelId = "3"
                    settings = New Newtonsoft.Json.JsonSerializerSettings
                    settings.DefaultValueHandling = Newtonsoft.Json.DefaultValueHandling.Ignore
                    json = Newtonsoft.Json.JsonConvert.SerializeObject(objSetLabel, Newtonsoft.Json.Formatting.None, settings)
                    byteArray = Encoding.UTF8.GetBytes(json)
                    str = request.GetRequestStream()
                    str.Write(byteArray, 0, byteArray.Length)
                    str.Close()

                    response.Close()
                    response = DirectCast(request.GetResponse(), HttpWebResponse)

                    If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                    End If

                    reader = New IO.StreamReader(response.GetResponseStream(), Encoding.Default)
                    responseData = reader.ReadToEnd()
                End If
            Else
                ' As with sites, a refused upsert returns True and leaves only this text in
                ' ue_FText.
                ue_FText = "Fehler beim Update dratenex [status=" & objResult.status & "]"
            End If

            Return True

        Catch ex As Exception
            ' An exception returns False with the address that was last assigned, which is either
            ' the upsert address or the label address, whichever request was being made.
            ue_FText = ex.Message & " [" & address & "]"
            Return False
        Finally
            If response IsNot Nothing Then response.Close()
            dt.Dispose()
            If da IsNot Nothing Then da.Dispose()
            If cnn IsNot Nothing Then
                If cnn.State <> ConnectionState.Closed Then cnn.Close()
                cnn.Dispose()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Function


    '**************************************************************************************************************************
    '
    ' Private Function dratenexInterfaceBaustelleUpdate_LeseGETEXTE
    '
    '**************************************************************************************************************************
    Private Function dratenexInterfaceBaustelleUpdate_LeseGETEXTE(ByVal ue_FIRMA As Integer, ByVal ue_GRP As String, ByVal ue_NR As String, ByRef ue_FText As String) As String

        Dim cnn As OdbcConnection = Nothing
        Dim cmd As OdbcCommand = Nothing

        Try
            ue_FText = ""

            ' ExecuteScalar needs an open connection, unlike the DataAdapter calls elsewhere, so
            ' the connection is opened explicitly here and closed in Finally.
            cnn = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgGEIBS)
            cnn.Open()
            cmd = New OdbcCommand
            cmd.Connection = cnn
            ' The SQL trims trailing blanks from TEXT. ExecuteScalar returns only the first column
            ' of the first row, so any further matching rows are ignored.
            cmd.CommandText = "SELECT RTRIM(TEXT) FROM GETEXTE WHERE FIRMA = ?   AND GRP = ?   AND NR = ?"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            ' GRP and NR are bound as Char parameters. The site update passes "XM" and the site's
            ' SKRIT as text.
            cmd.Parameters.Add("GRP", OdbcType.Char).Value = ue_GRP
            cmd.Parameters.Add("NR", OdbcType.Char).Value = ue_NR
            ' ExecuteScalar yields Nothing when no row matches, and telleRioStr turns that into the
            ' returned string.
            Return GLModule.iBSStr(cmd.ExecuteScalar())

        Catch ex As Exception
            ' On a database error, the text is passed back and "" is returned. The site update
            ' then sends that empty name.
            ue_FText = ex.Message
            Return ""
        Finally
            If cnn IsNot Nothing Then
                If cnn.State <> ConnectionState.Closed Then cnn.Close()
                cnn.Dispose()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Function


    '**************************************************************************************************************************
    '
    ' Public Function tabyakontroolLeseBewegung
    '
    ' Bewegung aus DRATENEX kontrool lesen und in GETABYABEWEGUNG speichern
    '
    '**************************************************************************************************************************
    Public Function tabyakontroolLeseBewegung(ByVal ue_FIRMA As Integer, ByRef ue_Startpunkt As String, ByRef ue_Url As String, ByRef ue_FText As String, Optional ByRef ue_dratenexToken As String = "") As Boolean

        Dim cnn As OdbcConnection = Nothing
        Dim cmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim daBewegung As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim dtBewegung As New DataTable
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim token As String = ""
        Dim address As String = ""
        Dim responseData As String = ""

        Try
            ue_FText = ""

            ' Unlike the dratenex_Interface functions, an unconfigured dratenex_kontrool makes every
            ' kontrool function return False.
            If iBSVariable.GLDLLVar.dratenex_kontrool = "" Then
                Return False
            End If

            Dim z_FText As String = ""
            ' The first successful kontrool login stores its token in the caller's variable. Later
            ' calls of any kontrool reader that take the token ByRef can reuse it.
            If ue_dratenexToken = "" Then
                token = GETtabyakontroolToken(z_FText)
                ue_dratenexToken = token
            Else
                token = ue_dratenexToken
            End If
            If token = "" Then
                ' ue_FText was cleared at the start, so it ends up holding only the fixed token
                ' message. The login's own reason stays in z_FText and is not passed on.
                If ue_FText <> "" Then ue_FText = ue_FText & "; "
                ue_FText = ue_FText & "Fehler beim Ermitteln des Token"
                Return False
            End If

            ' The cursor is the last movement id. An empty ue_Startpunkt gives an address ending
            ' in "/rest/aktivitaeten/".
            address = iBSVariable.GLDLLVar.dratenex_kontrool & "/rest/aktivitaeten/" & ue_Startpunkt
            ' ue_Url is set before the request is sent, so the caller sees the address even when
            ' the call fails.
            ue_Url = address
            request = DirectCast(WebRequest.Create(address), HttpWebRequest)
            request.Headers.Add("Authorization", "Bearer " & token)
            request.Method = "GET"
            request.ContentType = "application/json"
            request.Accept = "application/json"

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                ue_FText = "Nicht authorisiert"
                Return False
            End If

            ' The kontrool responses are decoded as UTF-8. The stored DRATENEX_JSON is taken from
            ' this decoded text.
            reader = New IO.StreamReader(response.GetResponseStream(), Encoding.UTF8)
            responseData = reader.ReadToEnd()
            ' A body of "null" deserializes to Nothing, and that case is handled as the end of the
            ' data below.
            Dim objBewegung As tabyakontrool_Bewegung = Newtonsoft.Json.JsonConvert.DeserializeObject(Of tabyakontrool_Bewegung)(responseData)
            If objBewegung IsNot Nothing Then
                ' The cursor is advanced before any database work. If the insert below throws, the
                ' function returns False with ue_Startpunkt already holding this movement's id.
                ue_Startpunkt = objBewegung.id

                cnn = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgGEIBS)
                cmd = New OdbcCommand
                cmd.Connection = cnn
                ' The duplicate check looks only at DRATENEX_ID, bound as VarChar, so the same
                ' movement id is never staged twice.
                cmd.CommandText = "SELECT * FROM GETABYABEWEGUNG WHERE DRATENEX_ID = ?"
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add("DRATENEX_ID", OdbcType.VarChar).Value = objBewegung.id
                cmd.CommandType = CommandType.Text
                daBewegung = New OdbcDataAdapter(cmd)
                Dim cb As New OdbcCommandBuilder(daBewegung)
                ' Only an INSERT is built, because this adapter never updates existing rows. Fill
                ' runs the SELECT and loads the staging table's schema into dtBewegung as well as
                ' any match.
                daBewegung.InsertCommand = cb.GetInsertCommand(True)
                daBewegung.Fill(dtBewegung)

                ' A movement already staged under this DRATENEX_ID leaves the table unchanged and
                ' still returns True, so reading the same movement twice is harmless.
                If dtBewegung.Rows.Count > 0 Then
                    Return True
                End If

                Dim row As DataRow = dtBewegung.NewRow
                row("FIRMA") = ue_FIRMA
                row("DRATENEX_ID") = GLModule.iBSStr(objBewegung.id)
                ' Source, target and external id go through GLModule.iBSLng, while the date,
                ' article id and inventory number are stored as the text received.
                row("DRATENEX_SOURCE") = GLModule.iBSLng(objBewegung.source)
                row("DRATENEX_TARGET") = GLModule.iBSLng(objBewegung.target)
                row("DRATENEX_DATE") = GLModule.iBSStr(objBewegung.date)
                row("DRATENEX_ARTICLEID") = GLModule.iBSStr(objBewegung.articleId)
                row("DRATENEX_EXTERNALID") = GLModule.iBSLng(objBewegung.externalId)
                row("DRATENEX_INVENTORYNUMBER") = GLModule.iBSStr(objBewegung.inventorynumber)
                ' Only inventory numbers whose telleRioLng value lies in 1 to 9999999998 pass. Any
                ' other value, including 0 and 9999999999, still gets its row, but with
                ' VERARBEITET = "!".
                If GLModule.iBSLng(row("DRATENEX_INVENTORYNUMBER")) <= 0 OrElse GLModule.iBSLng(row("DRATENEX_INVENTORYNUMBER")) >= 9999999999L Then
                    row("VERARBEITET") = "!"
                End If
                row("DRATENEX_QUANTITY") = GLModule.iBSDbl(objBewegung.quantity)
                row("DRATENEX_UNOCCUPATION") = GLModule.iBSStr(objBewegung.unoccupation)
                ' If additional is missing from the JSON, reading belegart throws, and the
                ' movement is then not staged.
                row("DRATENEX_BELEGART") = GLModule.iBSInt(objBewegung.additional.belegart)
                row("DRATENEX_EINSATZART") = GLModule.iBSInt(objBewegung.additional.einsatzart)
                ' The stored JSON is capped. For example, a 5000-character body becomes ">4000: "
                ' (7 characters) plus its first 3990 characters, 3997 characters in all, while a
                ' body of exactly 4000 characters is stored unchanged.
                If responseData.Length <= 4000 Then
                    row("DRATENEX_JSON") = responseData
                Else
                    row("DRATENEX_JSON") = ">4000: " & Mid(responseData, 1, 3990)
                End If
                ' One ZeitMarke value fills both the creation and change timestamps, so a new row
                ' has equal DAT_ANL and DAT_AEND.
                Dim zeit As DateTime = GLModule.ZeitMarke()
                row("DAT_ANL") = zeit
                row("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                row("DAT_AEND") = zeit
                row("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                dtBewegung.Rows.Add(row)
                ' Update sends only the one new row, through the generated INSERT, opening and
                ' closing the connection itself.
                daBewegung.Update(dtBewegung)
            Else
                ' An empty answer clears the cursor and still returns True, so a following call
                ' would request "/rest/aktivitaeten/" with no id.
                ue_Startpunkt = ""
            End If

            Return True

        Catch ex As Exception
            ' Any failure, including a WebException from GetResponse, returns False with the
            ' address in brackets.
            ue_FText = ex.Message & " [" & address & "]"
            Return False
        Finally
            If response IsNot Nothing Then response.Close()
            dt.Dispose()
            dtBewegung.Dispose()
            If da IsNot Nothing Then da.Dispose()
            If daBewegung IsNot Nothing Then daBewegung.Dispose()
            If cnn IsNot Nothing Then
                If cnn.State <> ConnectionState.Closed Then cnn.Close()
                cnn.Dispose()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Function


    '**************************************************************************************************************************
    '
    ' Public Function tabyakontroolLeseBewegungMG
    '
    ' Bewegung Mengengeräte aus DRATENEX kontrool lesen und in GETABYABEWMG speichern
    '
    '**************************************************************************************************************************
    Public Function tabyakontroolLeseBewegungMG(ByVal ue_FIRMA As Integer, ByRef ue_Startpunkt As String, ByRef ue_Url As String, ByRef ue_FText As String, Optional ByRef ue_dratenexToken As String = "") As Boolean

        Dim cnn As OdbcConnection = Nothing
        Dim cmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim daBewegung As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim dtBewegung As New DataTable
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim token As String = ""
        Dim address As String = ""
        Dim responseData As String = ""

        Try
            ue_FText = ""

            If iBSVariable.GLDLLVar.dratenex_kontrool = "" Then
                Return False
            End If

            Dim z_FText As String = ""
            If ue_dratenexToken = "" Then
                token = GETtabyakontroolToken(z_FText)
                ue_dratenexToken = token
            Else
                token = ue_dratenexToken
            End If
            If token = "" Then
                If ue_FText <> "" Then ue_FText = ue_FText & "; "
                ue_FText = ue_FText & "Fehler beim Ermitteln des Token"
                Return False
            End If

            ' The GraphQL requests go to the dratenex_kontrool base address itself, with no path
            ' appended.
            address = iBSVariable.GLDLLVar.dratenex_kontrool
            ue_Url = address
            request = DirectCast(WebRequest.Create(address), HttpWebRequest)
            request.Headers.Add("Authorization", "Bearer " & token)
            request.Method = "POST"
            request.ContentType = "application/json"

            ' The GraphQL request asks for at most one posting record (take: 1) with quantity
            ' above 0, ordered by createdAt and then id, both ascending. It also requests the
            ' record's article, state, topology, users and root cost centre, plus the same fields
            ' for its originating and following records.
            Dim query As String = "{""query"": ""fragment PostingRecordArticleEntityFragment on ArticleEntity { id name articlenumber } fragment PostingRecordTopologyFragment on Topology { id name costcenter } fragment PostingRecordUserFragment on User { id firstname lastname email } fragment PostingRecordFragment on PostingRecord { id createdAt updatedAt articleEntityId articleEntity { ...PostingRecordArticleEntityFragment } stateId state { identifier } topologyId topology { ...PostingRecordTopologyFragment } userId user { ...PostingRecordUserFragment } endOfLife quantity actingUserId actingUser { ...PostingRecordUserFragment } signal  articleId rootCostcenterTopology { ...PostingRecordTopologyFragment } } query postingRecords { postingRecords ( take: 1, where: { quantity: { gt: 0 } }##CURSOR## orderBy: [ { createdAt: asc }, { id: asc } ] ) { ...PostingRecordFragment originatingPostingRecordId originatingPostingRecord { ...PostingRecordFragment } followingPostingRecord { ...PostingRecordFragment } } }""," & vbTab & """variables"": {}}"
            ' Without a cursor, the placeholder simply disappears. With cursor "abc", the query
            ' gains ", cursor: { id: \"abc\" }", and the \" escapes become plain quotes once the
            ' JSON string is decoded.
            If ue_Startpunkt = "" Then
                query = query.Replace("##CURSOR##", "")
            Else
                query = query.Replace("##CURSOR##", ", cursor: { id: \""" & ue_Startpunkt & "\"" }")
            End If
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(query)
            ' ContentLength is set to the byte count of the UTF-8 body, not its character count,
            ' before the stream is opened.
            request.ContentLength = byteArray.Length
            Dim str As IO.Stream = request.GetRequestStream()
            str.Write(byteArray, 0, byteArray.Length)
            str.Close()

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                ue_FText = "Nicht authorisiert"
                Return False
            End If

            reader = New IO.StreamReader(response.GetResponseStream(), Encoding.UTF8)
            responseData = reader.ReadToEnd()
            ' The record is used only when data, postingRecords and at least one element are all
            ' present. A GraphQL error answer without data takes the empty branch below.
            Dim objQuery As tabyakontrool_QUERY_MGBewegungen = Newtonsoft.Json.JsonConvert.DeserializeObject(Of tabyakontrool_QUERY_MGBewegungen)(responseData)
            If objQuery IsNot Nothing AndAlso objQuery.data IsNot Nothing AndAlso objQuery.data.postingRecords IsNot Nothing AndAlso objQuery.data.postingRecords.Length > 0 Then
                ' The cursor becomes the posting record's id and, as for REST movements, it is
                ' advanced before the insert is attempted.
                ue_Startpunkt = objQuery.data.postingRecords(0).id

                cnn = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgGEIBS)
                cmd = New OdbcCommand
                cmd.Connection = cnn
                ' Duplicates are detected by the posting record id in GETABYABEWMG, which is a
                ' separate table from the REST movements.
                cmd.CommandText = "SELECT * FROM GETABYABEWMG WHERE DRATENEX_ID = ?"
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add("DRATENEX_ID", OdbcType.VarChar).Value = objQuery.data.postingRecords(0).id
                cmd.CommandType = CommandType.Text
                daBewegung = New OdbcDataAdapter(cmd)
                Dim cb As New OdbcCommandBuilder(daBewegung)
                daBewegung.InsertCommand = cb.GetInsertCommand(True)
                daBewegung.Fill(dtBewegung)

                If dtBewegung.Rows.Count > 0 Then
                    Return True
                End If

                Dim row As DataRow = dtBewegung.NewRow
                row("FIRMA") = ue_FIRMA
                row("DRATENEX_ID") = GLModule.iBSStr(objQuery.data.postingRecords(0).id)
                ' state must be present. A record without it throws here, and the function returns
                ' False after the cursor has already moved.
                row("DRATENEX_STATE") = GLModule.iBSStr(objQuery.data.postingRecords(0).state.identifier)
                ' The source cost centre comes from the originating record's topology and, failing
                ' that, from the following record's topology. If neither has a topology,
                ' DRATENEX_SOURCE is left null.
                If objQuery.data.postingRecords(0).originatingPostingRecord IsNot Nothing AndAlso objQuery.data.postingRecords(0).originatingPostingRecord.topology IsNot Nothing Then
                    row("DRATENEX_SOURCE") = GLModule.iBSLng(objQuery.data.postingRecords(0).originatingPostingRecord.topology.costcenter)
                ElseIf objQuery.data.postingRecords(0).followingPostingRecord IsNot Nothing AndAlso objQuery.data.postingRecords(0).followingPostingRecord.topology IsNot Nothing Then
                    row("DRATENEX_SOURCE") = GLModule.iBSLng(objQuery.data.postingRecords(0).followingPostingRecord.topology.costcenter)
                End If
                ' The target comes from the record's own topology, and the cost centre text is
                ' converted with GLModule.iBSLng. Without a topology, DRATENEX_TARGET stays null.
                If objQuery.data.postingRecords(0).topology IsNot Nothing Then
                    row("DRATENEX_TARGET") = GLModule.iBSLng(objQuery.data.postingRecords(0).topology.costcenter)
                End If
                ' createdAt is stored as the text the service sent, without conversion to a date.
                row("DRATENEX_DATE") = GLModule.iBSStr(objQuery.data.postingRecords(0).createdAt)
                ' The article number is stored only when its telleRioLng value lies in 1 to
                ' 9999999999. Otherwise the column stays null; for example, "0" or an 11-digit
                ' number is not stored.
                If GLModule.iBSLng(objQuery.data.postingRecords(0).articleEntity.articlenumber) >= 1 AndAlso GLModule.iBSLng(objQuery.data.postingRecords(0).articleEntity.articlenumber) <= 9999999999L Then
                    row("DRATENEX_ARTICLENUMBER") = GLModule.iBSLng(objQuery.data.postingRecords(0).articleEntity.articlenumber)
                End If
                row("DRATENEX_ARTICLEID") = GLModule.iBSStr(objQuery.data.postingRecords(0).articleEntityId)
                ' quantity is already an Integer in the posting record class and is passed through
                ' GLModule.iBSDbl for the staging column.
                row("DRATENEX_QUANTITY") = GLModule.iBSDbl(objQuery.data.postingRecords(0).quantity)
                ' GraphQL records carry no unoccupation flag, so every row gets the text "false"
                ' in that column.
                row("DRATENEX_UNOCCUPATION") = "false"
                ' The same 4000-character cap applies, for example 4001 characters are stored as
                ' 3997.
                If responseData.Length <= 4000 Then
                    row("DRATENEX_JSON") = responseData
                Else
                    row("DRATENEX_JSON") = ">4000: " & Mid(responseData, 1, 3990)
                End If
                Dim zeit As DateTime = GLModule.ZeitMarke()
                row("DAT_ANL") = zeit
                row("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                row("DAT_AEND") = zeit
                row("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                dtBewegung.Rows.Add(row)
                daBewegung.Update(dtBewegung)
            Else
                ' When no record is returned, the cursor is cleared and True is returned, the same
                ' as for an empty REST movement answer.
                ue_Startpunkt = ""
            End If

            Return True

        Catch ex As Exception
            ue_FText = ex.Message & " [" & address & "]"
            Return False
        Finally
            If response IsNot Nothing Then response.Close()
            dt.Dispose()
            dtBewegung.Dispose()
            If da IsNot Nothing Then da.Dispose()
            If daBewegung IsNot Nothing Then daBewegung.Dispose()
            If cnn IsNot Nothing Then
                If cnn.State <> ConnectionState.Closed Then cnn.Close()
                cnn.Dispose()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Function


    '**************************************************************************************************************************
    '
    ' Public Function Get_tabyakontrool_Article
    '
    '**************************************************************************************************************************
    Public Function Get_tabyakontrool_Article(ByVal ue_dratenexStrg As String, ByRef ue_tabyakontrool_Article As tabyakontrool_Article) As Boolean
        Try
            ' Parses a device JSON string into the ByRef object. A string of "null" yields True
            ' with the object set to Nothing.
            ue_tabyakontrool_Article = Newtonsoft.Json.JsonConvert.DeserializeObject(Of tabyakontrool_Article)(ue_dratenexStrg)
            Return True
        Catch ex As Exception
            ' Any parse error is passed to a new Fehlermeldung with the current stack trace. The
            ' ByRef object keeps the value it had before, because the assignment never ran.
            Dim z_Fehlermeldung As New Fehlermeldung(New StackTrace(), ex, False, "")
            Return False
        End Try
    End Function


    '**************************************************************************************************************************
    '
    ' Public Function tabyakontroolGeraeteListe
    '
    ' Liste der Geräte aus DRATENEX kontrool
    '
    '**************************************************************************************************************************
    Public Function tabyakontroolGeraeteListe(ByRef ue_FText As String) As DataTable

        ' Logs in afresh and lists all devices as strings: DRATENEX_ID, DRATENEX_INVENTORYNUMBER and
        ' DRATENEX_EXTERNALID.
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim token As String = ""
        Dim address As String = ""
        Dim responseData As String = ""

        Try
            ue_FText = ""

            ' Like the cost-centre list, this always logs in afresh and never reuses a token.
            token = GETtabyakontroolToken(ue_FText)
            If token = "" Then
                Return Nothing
            End If

            ' The device list is a plain GET on "/rest/geraete" under the Authorization header.
            address = iBSVariable.GLDLLVar.dratenex_kontrool & "/rest/geraete"
            request = DirectCast(WebRequest.Create(address), HttpWebRequest)
            request.Headers.Add("Authorization", "Bearer " & token)
            request.Method = "GET"
            request.ContentType = "application/json"

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
            End If

            reader = New IO.StreamReader(response.GetResponseStream(), Encoding.Default)
            responseData = reader.ReadToEnd()
            ' The body must be a JSON array. A "null" body leaves objListe as Nothing, the loop
            ' then throws on Length, and the caller gets Nothing with the exception text.
            Dim objListe As tabyakontrool_ArticleListe() = Newtonsoft.Json.JsonConvert.DeserializeObject(Of tabyakontrool_ArticleListe())(responseData)

            Dim dt As New DataTable
            ' All three columns are strings, so ids and numbers keep the exact text the service
            ' sent.
            dt.Columns.Add("DRATENEX_ID", GetType(String))
            dt.Columns.Add("DRATENEX_INVENTORYNUMBER", GetType(String))
            dt.Columns.Add("DRATENEX_EXTERNALID", GetType(String))
            For i As Integer = 0 To objListe.Length - 1
                dt.Rows.Add(GLModule.iBSStr(objListe(i).id), GLModule.iBSStr(objListe(i).inventorynumber), GLModule.iBSStr(objListe(i).externalId))
            Next
            Return dt

        Catch ex As Exception
            ue_FText = ex.Message
            Return Nothing
        Finally
            If response IsNot Nothing Then response.Close()
        End Try

    End Function


    '**************************************************************************************************************************
    '
    ' Public Function tabyakontroolLeseGeraet
    '
    ' Gerät aus DRATENEX kontrool lesen und in GEGERTABYA speichern
    '
    '**************************************************************************************************************************
    Public Function tabyakontroolLeseGeraet(ByVal ue_FIRMA As Integer, ByRef ue_Startpunkt As String, ByRef ue_dratenexId As String, ByRef ue_inventorynumber As String, ByRef ue_articlenumber As String, ByRef ue_Url As String, ByRef ue_FText As String, ByRef ue_dratenexToken As String) As Boolean

        ' Reads the next device after the (ue_Startpunkt, ue_dratenexId) cursor and stages it in
        ' GEGERTABYA with SCHNITTSTELLE "E". The cursor, inventory number and article number are
        ' passed back to the caller.
        Dim cnn As OdbcConnection = Nothing
        Dim cmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim daGerDratenex As OdbcDataAdapter = Nothing
        Dim da2 As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim dtGerDratenex As New DataTable
        Dim dt2 As New DataTable
        Dim rowGeraet As DataRow = Nothing
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim token As String = ""
        Dim address As String = ""
        Dim responseData As String = ""

        Try
            ue_FText = ""

            If iBSVariable.GLDLLVar.dratenex_kontrool = "" Then
                Return False
            End If

            Dim z_FText As String = ""
            If ue_dratenexToken = "" Then
                token = GETtabyakontroolToken(z_FText)
                ue_dratenexToken = token
            Else
                token = ue_dratenexToken
            End If
            If token = "" Then
                If ue_FText <> "" Then ue_FText = ue_FText & "; "
                ue_FText = ue_FText & "Fehler beim Ermitteln des Token"
                Return False
            End If

            address = iBSVariable.GLDLLVar.dratenex_kontrool & "/rest/geraet/" & ue_Startpunkt
            If ue_dratenexId <> "" Then address = address & "/" & ue_dratenexId
            ue_Url = address
            request = DirectCast(WebRequest.Create(address), HttpWebRequest)
            request.Headers.Add("Authorization", "Bearer " & token)
            request.Method = "GET"
            request.ContentType = "application/json"
            request.Accept = "application/json"

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                ue_FText = "Nicht authorisiert"
                Return False
            End If

            reader = New IO.StreamReader(response.GetResponseStream(), Encoding.UTF8)
            responseData = reader.ReadToEnd()
            Dim objArticle As tabyakontrool_Article = Newtonsoft.Json.JsonConvert.DeserializeObject(Of tabyakontrool_Article)(responseData)
            ' The cursor, inventory number and article number are passed back before the heapLogic
            ' test and the staging, so even skipped devices advance the cursor.
            If objArticle IsNot Nothing Then
                ue_Startpunkt = objArticle.updatedAt
                ue_dratenexId = GLModule.iBSStr(objArticle.id)
                ue_inventorynumber = GLModule.iBSStr(objArticle.inventorynumber)
                ' articleEntity must be present. A device without it throws here, and the function
                ' returns False after the cursor has moved.
                ue_articlenumber = GLModule.iBSStr(objArticle.articleEntity.articlenumber)

                ' Devices whose article entity has heapLogic "true", in any letter case, are not
                ' staged here. GEGERTABYA receives those entities from
                ' tabyakontroolLeseMengengeraete, with SCHNITTSTELLE "M".
                If GLModule.iBSStr(objArticle.articleEntity.heapLogic).ToLower = "true" Then
                    Return True
                End If

                cnn = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgGEIBS)
                cmd = New OdbcCommand
                cmd.Connection = cnn
                ' The duplicate key is the pair of updatedAt and id. The same device with a newer
                ' updatedAt is staged again as a new row, so the table keeps one row per version.
                cmd.CommandText = "SELECT * FROM GEGERTABYA WHERE DRATENEX_UPDATEDAT = ?   AND DRATENEX_ID = ?"
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add("DRATENEX_UPDATEDAT", OdbcType.VarChar).Value = objArticle.updatedAt
                cmd.Parameters.Add("DRATENEX_ID", OdbcType.VarChar).Value = objArticle.id
                cmd.CommandType = CommandType.Text
                daGerDratenex = New OdbcDataAdapter(cmd)
                Dim cb As New OdbcCommandBuilder(daGerDratenex)
                daGerDratenex.InsertCommand = cb.GetInsertCommand(True)
                daGerDratenex.Fill(dtGerDratenex)

                If dtGerDratenex.Rows.Count > 0 Then
                    Return True
                End If

                Dim row As DataRow = dtGerDratenex.NewRow
                row("FIRMA") = ue_FIRMA
                row("DRATENEX_UPDATEDAT") = GLModule.iBSStr(objArticle.updatedAt)
                row("DRATENEX_ID") = GLModule.iBSStr(objArticle.id)
                row("DRATENEX_NAME") = GLModule.iBSStr(objArticle.name)
                row("DRATENEX_INVENTORYNUMBER") = GLModule.iBSStr(objArticle.inventorynumber)
                row("DRATENEX_SERIALNUMBER") = GLModule.iBSStr(objArticle.serialnumber)
                row("DRATENEX_AENTITY_NAME") = GLModule.iBSStr(objArticle.articleEntity.name)
                If GLModule.iBSStr(objArticle.articleEntity.heapLogic).ToLower = "true" Then row("DRATENEX_AENTITY_HEAPLOGIC") = "J"
                row("DRATENEX_AENTITY_ARTICLENUMBER") = GLModule.iBSStr(objArticle.articleEntity.articlenumber)
                ' quantity arrives as an Integer and is passed through GLModule.iBSInt.
                ' pricePerDay, externalId and costcenter arrive as text and are converted on the
                ' next lines.
                row("DRATENEX_QUANTITY") = GLModule.iBSInt(objArticle.quantity)
                row("DRATENEX_ENDOFLIFE") = GLModule.iBSStr(objArticle.endOfLife)
                row("DRATENEX_GROUP") = GLModule.iBSStr(objArticle.group)
                row("DRATENEX_SUBGROUP") = GLModule.iBSStr(objArticle.subgroup)
                row("DRATENEX_PRICEPERDAY") = GLModule.iBSDbl(objArticle.pricePerDay)
                row("DRATENEX_EXTERNALID") = GLModule.iBSLng(objArticle.externalId)
                row("DRATENEX_COSTCENTER") = GLModule.iBSLng(objArticle.costcenter)
                ' The device JSON is stored in full, without the 4000-character cap used for the
                ' movement tables.
                row("DRATENEX_JSON") = responseData
                ' "E" marks rows staged from the single-device reader, and "M" marks bulk-device
                ' rows from tabyakontroolLeseMengengeraete in the same table.
                row("SCHNITTSTELLE") = "E"
                Dim zeit As DateTime = GLModule.ZeitMarke()
                row("DAT_ANL") = zeit
                row("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                row("DAT_AEND") = zeit
                row("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                dtGerDratenex.Rows.Add(row)
                daGerDratenex.Update(dtGerDratenex)
            Else
                ' An empty answer clears both halves of the cursor and returns True.
                ue_Startpunkt = ""
                ue_dratenexId = ""
            End If

            Return True

        Catch ex As Exception
            ue_FText = ex.Message & " [" & address & "]"
            Return False
        Finally
            If response IsNot Nothing Then response.Close()
            dt.Dispose()
            dtGerDratenex.Dispose()
            dt2.Dispose()
            If da IsNot Nothing Then da.Dispose()
            If daGerDratenex IsNot Nothing Then daGerDratenex.Dispose()
            If da2 IsNot Nothing Then da2.Dispose()
            If cnn IsNot Nothing Then
                If cnn.State <> ConnectionState.Closed Then cnn.Close()
                cnn.Dispose()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Function


    '**************************************************************************************************************************
    '
    ' Public Function tabyakontroolLeseGeraetDirekt
    '
    ' Gerät direkt über die DRATENEX-ID aus DRATENEX kontrool lesen
    '
    '**************************************************************************************************************************
    Public Function tabyakontroolLeseGeraetDirekt(ByVal ue_FIRMA As Integer, ByRef ue_dratenexId As String, ByRef ue_inventorynumber As String, ByRef ue_articlenumber As String, ByRef ue_Url As String, ByRef ue_Fehler As structFehlertabya) As Boolean

        ' Reads a single device by its dratenex id without staging it. It passes back the id,
        ' inventory number and article number, and reports errors in ue_Fehler.
        Dim cnn As OdbcConnection = Nothing
        Dim cmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim da1 As OdbcDataAdapter = Nothing
        Dim da2 As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim dt1 As New DataTable
        Dim dt2 As New DataTable
        Dim rowGeraet As DataRow = Nothing
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim token As String = ""
        Dim address As String = ""
        Dim responseData As String = ""

        Try
            ' FehlerNr stays 0 on success. It is -1 for login, authorisation and general errors
            ' and 404 for an unknown id. An unconfigured dratenex_kontrool returns False with
            ' FehlerNr still 0.
            ue_Fehler.Init()

            If iBSVariable.GLDLLVar.dratenex_kontrool = "" Then
                Return False
            End If

            Dim z_FText As String = ""
            ' This reader always performs its own login and neither accepts nor returns a token.
            token = GETtabyakontroolToken(z_FText)
            If token = "" Then
                ue_Fehler.FehlerNr = -1
                ue_Fehler.FText = z_FText
                Return False
            End If

            ' The id is appended directly. An empty ue_dratenexId gives an address ending in
            ' "/rest/geraetdirekt/".
            address = iBSVariable.GLDLLVar.dratenex_kontrool & "/rest/geraetdirekt/" & ue_dratenexId
            ue_Url = address
            request = DirectCast(WebRequest.Create(address), HttpWebRequest)
            request.Headers.Add("Authorization", "Bearer " & token)
            request.Method = "GET"
            request.ContentType = "application/json"
            request.Accept = "application/json"

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                ue_Fehler.FehlerNr = -1
                ue_Fehler.FText = "HttpStatusCode.Unauthorized"
                Return False
            End If

            reader = New IO.StreamReader(response.GetResponseStream(), Encoding.UTF8)
            responseData = reader.ReadToEnd()
            Dim objArticle As tabyakontrool_Article = Newtonsoft.Json.JsonConvert.DeserializeObject(Of tabyakontrool_Article)(responseData)
            ' The device is only reported back. It is neither staged nor checked for heapLogic,
            ' and an empty answer clears only ue_dratenexId.
            If objArticle IsNot Nothing Then
                ue_dratenexId = GLModule.iBSStr(objArticle.id)
                ue_inventorynumber = GLModule.iBSStr(objArticle.inventorynumber)
                ue_articlenumber = GLModule.iBSStr(objArticle.articleEntity.articlenumber)
            Else
                ue_dratenexId = ""
            End If

            Return True

        Catch ex As WebException
            ' GetResponse throws for error statuses, so an unknown id arrives here as a
            ' WebException whose Response carries 404. Timeouts and name errors have no Response
            ' and get -1.
            If ex.Response IsNot Nothing AndAlso DirectCast(ex.Response, HttpWebResponse).StatusCode = HttpStatusCode.NotFound Then
                ue_Fehler.FehlerNr = 404
            Else
                ue_Fehler.FehlerNr = -1
            End If
            ue_Fehler.FText = ex.Message & " [" & address & "]"
            Return False
        Catch ex As Exception
            ue_Fehler.FehlerNr = -1
            ue_Fehler.FText = ex.Message & " [" & address & "]"
            Return False
        Finally
            If response IsNot Nothing Then response.Close()
            dt.Dispose()
            dt1.Dispose()
            dt2.Dispose()
            If da IsNot Nothing Then da.Dispose()
            If da1 IsNot Nothing Then da1.Dispose()
            If da2 IsNot Nothing Then da2.Dispose()
            If cnn IsNot Nothing Then
                If cnn.State <> ConnectionState.Closed Then cnn.Close()
                cnn.Dispose()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Function


    '**************************************************************************************************************************
    '
    ' Public Function tabyakontroolTestLeseGeraet
    '
    '**************************************************************************************************************************
    Public Function tabyakontroolTestLeseGeraet(ByVal ue_FIRMA As Integer, ByRef ue_Startpunkt As String, ByRef ue_dratenexId As String, ByRef ue_inventorynumber As String, ByRef ue_articlenumber As String, ByRef ue_Url As String, ByRef ue_FText As String) As Boolean

        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim token As String = ""
        Dim address As String = ""
        Dim responseData As String = ""

        Try
            ue_FText = ""

            If iBSVariable.GLDLLVar.dratenex_kontrool = "" Then
                Return False
            End If

            Dim z_FText As String = ""
            ' This always logs in afresh. A failed login returns False while ue_FText stays "", so
            ' only the result signals the failure.
            token = GETtabyakontroolToken(z_FText)
            If token = "" Then
                Return False
            End If

            ' The address and cursor handling match tabyakontroolLeseGeraet, but nothing is
            ' written to the database.
            address = iBSVariable.GLDLLVar.dratenex_kontrool & "/rest/geraet/" & ue_Startpunkt
            If ue_dratenexId <> "" Then address = address & "/" & ue_dratenexId
            ue_Url = address
            request = DirectCast(WebRequest.Create(address), HttpWebRequest)
            request.Headers.Add("Authorization", "Bearer " & token)
            request.Method = "GET"
            request.ContentType = "application/json"
            request.Accept = "application/json"

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                Return False
            End If

            reader = New IO.StreamReader(response.GetResponseStream(), Encoding.UTF8)
            responseData = reader.ReadToEnd()
            Dim objArticle As tabyakontrool_Article = Newtonsoft.Json.JsonConvert.DeserializeObject(Of tabyakontrool_Article)(responseData)
            ' No heapLogic check is made here, so bulk-device entries are reported like any other
            ' device.
            If objArticle IsNot Nothing Then
                ue_Startpunkt = objArticle.updatedAt
                ue_dratenexId = GLModule.iBSStr(objArticle.id)
                ue_inventorynumber = GLModule.iBSStr(objArticle.inventorynumber)
                ue_articlenumber = GLModule.iBSStr(objArticle.articleEntity.articlenumber)
            Else
                ue_Startpunkt = ""
                ue_dratenexId = ""
            End If

            Return True

        Catch ex As Exception
            ue_FText = ex.Message & " [" & address & "]"
            Return False
        Finally
            If response IsNot Nothing Then response.Close()
        End Try

    End Function


    '**************************************************************************************************************************
    '
    ' Public Function tabyakontroolUpdateGeraet
    '
    ' Geräte-Nr. und Tagespreis an DRATENEX kontrool übertragen
    '
    '**************************************************************************************************************************
    Public Function tabyakontroolUpdateGeraet(ByVal ue_FIRMA As Integer, ByVal ue_GNR As Long, ByRef ue_FText As String, ByRef ue_dratenexToken As String) As Boolean

        ' Pushes the device number, and the daily price for one customer key, to the device linked
        ' through GEGER.DRATENEX_ID. It then marks the GEGER row and the GEPREIS row as sent.
        Dim cnn As OdbcConnection = Nothing
        Dim cmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim daPreis As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim dtPreis As New DataTable
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim token As String = ""
        Dim address As String = ""
        Dim responseData As String = ""

        Try
            ue_FText = ""

            If iBSVariable.GLDLLVar.dratenex_kontrool = "" Then
                Return False
            End If

            cnn = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgGEIBS)
            cmd = New OdbcCommand
            cmd.Connection = cnn
            ' The device row is read by FIRMA and GNR with an update command prepared, because
            ' DRATENEX_OK may be written back later.
            cmd.CommandText = "SELECT * FROM GEGER WHERE FIRMA = ?   AND GNR = ?"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            cmd.Parameters.Add("GNR", OdbcType.Numeric).Value = ue_GNR
            da = New OdbcDataAdapter(cmd)
            Dim cb As New OdbcCommandBuilder(da)
            da.UpdateCommand = cb.GetUpdateCommand(True)
            da.Fill(dt)

            ' With no unique GEGER row, or with a device not yet linked through DRATENEX_ID, there is
            ' nothing to update, and True is returned.
            If dt.Rows.Count <> 1 OrElse GLModule.iBSStr(dt.Rows(0)("DRATENEX_ID")) = "" Then
                Return True
            End If

            cmd.Dispose()

            ' A second command on the same connection loads the price row. The first command is
            ' disposed because da has already filled dt.
            cmd = New OdbcCommand
            cmd.Connection = cnn
            ' The price row is selected by fixed values for BGLID, ZANR, PR_SATZ, DEB and BST.
            ' Only the first matching row is ever read or marked.
            cmd.CommandText = "SELECT * FROM GEPREIS WHERE FIRMA = ?   AND BGLID = 0   AND GNR = ?   AND ZANR = '**'   AND PR_SATZ = 1   AND DEB = 0   AND BST = 0"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            cmd.Parameters.Add("GNR", OdbcType.Numeric).Value = ue_GNR
            daPreis = New OdbcDataAdapter(cmd)
            Dim cbPreis As New OdbcCommandBuilder(daPreis)
            daPreis.UpdateCommand = cbPreis.GetUpdateCommand(True)
            daPreis.Fill(dtPreis)

            ' The token is fetched only after both reads, so a device with no link causes no login
            ' at all.
            Dim z_FText As String = ""
            If ue_dratenexToken = "" Then
                token = GETtabyakontroolToken(z_FText)
                ue_dratenexToken = token
            Else
                token = ue_dratenexToken
            End If
            If token = "" Then
                Return False
            End If

            ' The update is a PUT to the device's own URL, built from the DRATENEX_ID stored in
            ' GEGER.
            address = iBSVariable.GLDLLVar.dratenex_kontrool & "/rest/geraet/" & GLModule.iBSStr(dt.Rows(0)("DRATENEX_ID"))
            request = DirectCast(WebRequest.Create(address), HttpWebRequest)
            request.Headers.Add("Authorization", "Bearer " & token)
            request.Method = "PUT"
            request.ContentType = "application/json"
            request.Accept = "application/json"

            Dim objUpdate As New tabyakontrool_ArticleUpdateGNR_PREIS
            ' The device number is sent as text, so GNR 4711 gives "externalId":"4711".
            objUpdate.externalId = CStr(ue_GNR)
            If iBSVariable.GLDLLVar.KundenKuerzel = "???" Then
                If dtPreis.Rows.Count > 0 Then
                    ' PREIS1O is divided by 30 and rounded to two places. For example, 450 gives
                    ' 15, sent as "15", and 465 gives 15.5, which a culture that writes "15,5"
                    ' still sends as "15.5" after the comma is replaced.
                    objUpdate.pricePerDay = GLModule.kRound(GLModule.iBSDbl(dtPreis.Rows(0)("PREIS1O")) / 30, 2).ToString().Replace(",", ".")
                End If
            End If

            Dim settings As New Newtonsoft.Json.JsonSerializerSettings
            settings.DefaultValueHandling = Newtonsoft.Json.DefaultValueHandling.Ignore
            ' When pricePerDay was not set, it is Nothing and is omitted, so the body is just
            ' {"externalId":"4711"}.
            Dim json As String = Newtonsoft.Json.JsonConvert.SerializeObject(objUpdate, Newtonsoft.Json.Formatting.None, settings)
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(json)
            Dim str As IO.Stream = request.GetRequestStream()
            str.Write(byteArray, 0, byteArray.Length)
            str.Close()

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
            End If

            reader = New IO.StreamReader(response.GetResponseStream(), Encoding.Default)
            responseData = reader.ReadToEnd()

            ' One timestamp is shared by the GEGER and GEPREIS markers written below.
            Dim zeit As DateTime = GLModule.ZeitMarke()
            ' DRATENEX_OK, DRATENEX_OK_USER and DRATENEX_OK_DAT are written only on the first successful
            ' push. Later pushes leave the first user and date in place.
            If GLModule.iBSStr(dt.Rows(0)("DRATENEX_OK")) = "" Then
                dt.Rows(0)("DRATENEX_OK") = "J"
                dt.Rows(0)("DRATENEX_OK_USER") = iBSVariable.GLDLLVar.Benutzer
                dt.Rows(0)("DRATENEX_OK_DAT") = zeit
                VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(ue_FIRMA, iBSVariable.GLDLLVar.Benutzer, "tabyakontroolUpdateGeraet", "GEGER", dt, Nothing)
                da.Update(dt)
            End If
            ' The price row is marked whenever it exists and is unmarked, including for customer
            ' keys whose request carried no pricePerDay.
            If dtPreis.Rows.Count > 0 AndAlso GLModule.iBSStr(dtPreis.Rows(0)("DRATENEX_OK")) = "" Then
                dtPreis.Rows(0)("DRATENEX_OK") = "J"
                dtPreis.Rows(0)("DRATENEX_OK_USER") = iBSVariable.GLDLLVar.Benutzer
                dtPreis.Rows(0)("DRATENEX_OK_DAT") = zeit
                VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(ue_FIRMA, iBSVariable.GLDLLVar.Benutzer, "tabyakontroolUpdateGeraet", "GEPREIS", dtPreis, Nothing)
                daPreis.Update(dtPreis)
            End If

            Return True

        Catch ex As WebException
            ' GetResponse reports a 404 as a WebException. For this customer key only, a 404
            ' unlinks the device: the five DRATENEX columns are nulled, logged and written back, and
            ' True is returned. Any other WebException returns False with ue_FText left as it was.
            If ex.Response IsNot Nothing AndAlso DirectCast(ex.Response, HttpWebResponse).StatusCode = HttpStatusCode.NotFound AndAlso iBSVariable.GLDLLVar.KundenKuerzel = "DRALENOR_HAMM" Then
                dt.Rows(0)("DRATENEX_ID") = DBNull.Value
                dt.Rows(0)("DRATENEX_NEU") = DBNull.Value
                dt.Rows(0)("DRATENEX_OK") = DBNull.Value
                dt.Rows(0)("DRATENEX_OK_USER") = DBNull.Value
                dt.Rows(0)("DRATENEX_OK_DAT") = DBNull.Value
                VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(ue_FIRMA, iBSVariable.GLDLLVar.Benutzer, "tabyakontroolUpdateGeraet", "GEGER", dt, Nothing)
                da.Update(dt)
                Return True
            End If
            Return False
        Catch ex As Exception
            ' Exceptions other than WebException, such as database errors, return False with the
            ' address, which is still "" if the failure happened before the request.
            ue_FText = ex.Message & " [" & address & "]"
            Return False
        Finally
            If response IsNot Nothing Then response.Close()
            If da IsNot Nothing Then da.Dispose()
        End Try

    End Function


    '**************************************************************************************************************************
    '
    ' Public Function tabyakontroolUPSERTGeraet
    '
    '**************************************************************************************************************************
    Public Function tabyakontroolUPSERTGeraet(ByVal ue_FIRMA As Integer, ByVal ue_GNR As Long, ByRef ue_dratenexId As String, ByRef ue_inventorynumber As String, ByRef ue_articlenumber As String, ByRef ue_Url As String, ByRef ue_FText As String, ByRef ue_dratenexToken As String) As Boolean

        ' Posts to ".../rest/geraet/upsert/<GNR>/TELLERIO"; for example, GNR 4711 gives
        ' ".../upsert/4711/TELLERIO". True means the service answered with a success status. The
        ' response body is not evaluated.
        Dim cnn As OdbcConnection = Nothing
        Dim cmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim token As String = ""
        Dim address As String = ""
        Dim responseData As String = ""

        Try
            ue_FText = ""

            If iBSVariable.GLDLLVar.dratenex_kontrool = "" Then
                Return False
            End If

            Dim z_FText As String = ""
            If ue_dratenexToken = "" Then
                token = GETtabyakontroolToken(z_FText)
                ue_dratenexToken = token
            Else
                token = ue_dratenexToken
            End If
            If token = "" Then
                If ue_FText <> "" Then ue_FText = ue_FText & "; "
                ue_FText = ue_FText & "Fehler beim Ermitteln des Token"
                Return False
            End If

            address = iBSVariable.GLDLLVar.dratenex_kontrool & "/rest/geraet/upsert/" & CStr(ue_GNR) & "/TELLERIO"
            ue_Url = address
            request = DirectCast(WebRequest.Create(address), HttpWebRequest)
            request.Headers.Add("Authorization", "Bearer " & token)
            request.Method = "POST"
            request.ContentType = "application/json"
            request.Accept = "application/json"

            ' Apart from inventorynumber, which is the GNR as text, and purchaseDate, which is
            ' today's ZeitMarke as year-month-day, every field of the body is a fixed literal.
            Dim objArticle As New tabyakontrool_UPSERT_Article
            objArticle.name = "Test"
            objArticle.costcenter = "costcenter"
            objArticle.serialnumber = "serialnumber"
            objArticle.inventorynumber = CStr(ue_GNR)
            objArticle.purchaseDate = GLModule.ZeitMarke().ToString("yyyy-MM-dd")
            objArticle.purchasePrice = 123.45
            objArticle.description = "description"
            objArticle.additional = ""
            Dim objArticleEntity As New tabyakontrool_UPSERT_Article_ArticleEntity
            objArticleEntity.name = ""
            objArticleEntity.description = ""
            objArticleEntity.manufacturer = ""
            objArticleEntity.costtype = ""
            objArticleEntity.unit = ""
            ' isRentable False equals the Boolean default and is omitted by
            ' DefaultValueHandling.Ignore. The empty strings are not Nothing, so they are sent as
            ' "".
            objArticleEntity.isRentable = False
            objArticleEntity.articleEntityGroup = ""
            objArticle.articleEntity = objArticleEntity

            Dim settings As New Newtonsoft.Json.JsonSerializerSettings
            settings.DefaultValueHandling = Newtonsoft.Json.DefaultValueHandling.Ignore
            Dim json As String = Newtonsoft.Json.JsonConvert.SerializeObject(objArticle, Newtonsoft.Json.Formatting.None, settings)
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(json)
            Dim str As IO.Stream = request.GetRequestStream()
            str.Write(byteArray, 0, byteArray.Length)
            str.Close()

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                ue_FText = "Nicht authorisiert"
                Return False
            End If

            reader = New IO.StreamReader(response.GetResponseStream(), Encoding.UTF8)
            responseData = reader.ReadToEnd()

            ' True means only that GetResponse returned. The body is read but not parsed, and the
            ' ByRef id, inventory and article number parameters are left as the caller passed
            ' them.
            Return True

        Catch ex As Exception
            ue_FText = ex.Message & " [" & address & "]"
            Return False
        Finally
            If response IsNot Nothing Then response.Close()
            dt.Dispose()
            If da IsNot Nothing Then da.Dispose()
            If cnn IsNot Nothing Then
                If cnn.State <> ConnectionState.Closed Then cnn.Close()
                cnn.Dispose()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Function


    '**************************************************************************************************************************
    '
    ' Public Function tabyakontroolLeseMengengeraete
    '
    ' Mengengeräte aus DRATENEX kontrool lesen und in GEGERTABYA speichern
    '
    '**************************************************************************************************************************
    Public Function tabyakontroolLeseMengengeraete(ByVal ue_FIRMA As Integer, ByRef ue_FText As String, ByRef ue_dratenexToken As String) As Boolean

        Dim cnn As OdbcConnection = Nothing
        Dim cmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim token As String = ""
        Dim address As String = ""
        Dim responseData As String = ""

        Try
            ue_FText = ""

            If iBSVariable.GLDLLVar.dratenex_kontrool = "" Then
                Return False
            End If

            Dim z_FText As String = ""
            If ue_dratenexToken = "" Then
                token = GETtabyakontroolToken(z_FText)
                ue_dratenexToken = token
            Else
                token = ue_dratenexToken
            End If
            If token = "" Then
                If ue_FText <> "" Then ue_FText = ue_FText & "; "
                ue_FText = ue_FText & "Fehler beim Ermitteln des Token"
                Return False
            End If

            address = iBSVariable.GLDLLVar.dratenex_kontrool
            request = DirectCast(WebRequest.Create(address), HttpWebRequest)
            request.Headers.Add("Authorization", "Bearer " & token)
            request.Method = "POST"
            request.ContentType = "application/json"
            request.Accept = "application/json"

            ' A single GraphQL request returns every article entity with heapLogic true, including
            ' id, name, article number, main cost centre, updatedAt and the additional object.
            Dim query As String = "{""operationName"": ""articleEntities"",""query"": ""query articleEntities  { articleEntities ( where: { heapLogic: true } ) { id name articlenumber mainCostcenter heapLogic updatedAt additional } }""}"
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(query)
            request.ContentLength = byteArray.Length
            Dim str As IO.Stream = request.GetRequestStream()
            str.Write(byteArray, 0, byteArray.Length)
            str.Close()

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                ue_FText = "Nicht authorisiert"
                Return False
            End If

            reader = New IO.StreamReader(response.GetResponseStream(), Encoding.UTF8)
            responseData = reader.ReadToEnd()
            Dim objQuery As tabyakontrool_QUERY_Mengengeraete = Newtonsoft.Json.JsonConvert.DeserializeObject(Of tabyakontrool_QUERY_Mengengeraete)(responseData)

            ' One connection serves the whole loop. Each adapter's Fill and Update open and close
            ' it as needed.
            cnn = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgGEIBS)
            For i As Integer = 0 To objQuery.data.articleEntities.Length - 1
                ' The rows of the previous entity are cleared and its adapter and command
                ' disposed, so each iteration checks and inserts against its own freshly filled
                ' table.
                dt.Rows.Clear()
                If da IsNot Nothing Then da.Dispose()
                If cmd IsNot Nothing Then cmd.Dispose()

                cmd = New OdbcCommand
                cmd.Connection = cnn
                ' As in the single-device reader, the pair of updatedAt and id decides whether an
                ' entity is already staged, so a changed entity gets a new row.
                cmd.CommandText = "SELECT * FROM GEGERTABYA WHERE DRATENEX_UPDATEDAT = ?   AND DRATENEX_ID = ?"
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add("DRATENEX_UPDATEDAT", OdbcType.VarChar).Value = objQuery.data.articleEntities(i).updatedAt
                cmd.Parameters.Add("DRATENEX_ID", OdbcType.VarChar).Value = objQuery.data.articleEntities(i).id
                cmd.CommandType = CommandType.Text
                da = New OdbcDataAdapter(cmd)
                Dim cb As New OdbcCommandBuilder(da)
                da.InsertCommand = cb.GetInsertCommand(True)
                da.Fill(dt)

                ' An entity that is already staged is skipped, and the loop continues with the
                ' next one.
                If dt.Rows.Count > 0 Then
                    Continue For
                End If

                Dim row As DataRow = dt.NewRow
                row("FIRMA") = ue_FIRMA
                row("DRATENEX_UPDATEDAT") = GLModule.iBSStr(objQuery.data.articleEntities(i).updatedAt)
                row("DRATENEX_ID") = GLModule.iBSStr(objQuery.data.articleEntities(i).id)
                row("DRATENEX_AENTITY_NAME") = GLModule.iBSStr(objQuery.data.articleEntities(i).name)
                row("DRATENEX_AENTITY_HEAPLOGIC") = "J"
                ' The article number is stored only when GLModule.iBSLng gives a value from 1 to
                ' 9999999999. For example, "123" is stored, but "0" or an 11-digit number leaves
                ' the column null.
                If GLModule.iBSLng(objQuery.data.articleEntities(i).articlenumber) >= 1 AndAlso GLModule.iBSLng(objQuery.data.articleEntities(i).articlenumber) <= 9999999999L Then
                    row("DRATENEX_AENTITY_ARTICLENUMBER") = GLModule.iBSLng(objQuery.data.articleEntities(i).articlenumber)
                End If
                ' For bulk devices, the cost centre comes from mainCostcenter, while single
                ' devices take it from costcenter.
                row("DRATENEX_COSTCENTER") = GLModule.iBSLng(objQuery.data.articleEntities(i).mainCostcenter)
                ' An entity whose additional.TELLERIO_NEIN is "true", in any letter case, is staged
                ' with VERARBEITET = "X".
                If objQuery.data.articleEntities(i).additional IsNot Nothing AndAlso objQuery.data.articleEntities(i).additional.TELLERIO_NEIN IsNot Nothing AndAlso GLModule.iBSStr(objQuery.data.articleEntities(i).additional.TELLERIO_NEIN).ToLower = "true" Then
                    row("VERARBEITET") = "X"
                End If
                ' DRATENEX_JSON holds this one entity re-serialized from the parsed object, not
                ' the raw response. Any field the class does not declare is therefore not kept.
                row("DRATENEX_JSON") = Newtonsoft.Json.JsonConvert.SerializeObject(objQuery.data.articleEntities(i), Newtonsoft.Json.Formatting.None)
                ' "M" marks rows staged from this bulk reader, as opposed to "E" from
                ' tabyakontroolLeseGeraet.
                row("SCHNITTSTELLE") = "M"
                Dim zeit As DateTime = GLModule.ZeitMarke()
                row("DAT_ANL") = zeit
                row("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                row("DAT_AEND") = zeit
                row("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                dt.Rows.Add(row)
                ' Each entity is inserted on its own. If a later entity throws, the rows already
                ' inserted stay, and the function returns False.
                da.Update(dt)
            Next

            Return True

        Catch ex As Exception
            ue_FText = ex.Message & " [" & address & "]"
            Return False
        Finally
            If response IsNot Nothing Then response.Close()
            dt.Dispose()
            If da IsNot Nothing Then da.Dispose()
            If cnn IsNot Nothing Then
                If cnn.State <> ConnectionState.Closed Then cnn.Close()
                cnn.Dispose()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Function


    ''' <summary>
    ''' Login request body for both services. Newtonsoft writes the property names as they stand, so
    ''' the JSON keys are username and password.
    ''' </summary>
    Public Class dratenexInterface_login
        Public Property username As String
        Public Property password As String
    End Class
    ''' <summary>
    ''' Interface login answer. status is compared with "OK" before result.token is used, and
    ''' result.message is shown otherwise.
    ''' </summary>
    Public Class dratenexInterface_loginResult
        Public Property status As String
        Public Property result As dratenexInterface_loginResult_result
    End Class
    Public Class dratenexInterface_loginResult_result
        Public Property token As String
        Public Property message As String
    End Class


    ''' <summary>
    ''' Body of the project upsert. Its DefaultValue attributes work together with
    ''' DefaultValueHandling.Ignore, so a property holding its listed default is not sent at all.
    ''' </summary>
    Public Class dratenexInterface_Kostenstelle
        Public Property [structure] As String
        <System.ComponentModel.DefaultValueAttribute(0.0)> Public Property lat As Double
        <System.ComponentModel.DefaultValueAttribute(0.0)> Public Property lng As Double
        Public Property costcentre As String
        Public Property polier As String
        Public Property bauleiter As String
        ''' <summary>
        ''' A value of "#IGNORE#" therefore means "leave out of the request", not a literal to be
        ''' stored.
        ''' </summary>
        <System.ComponentModel.DefaultValueAttribute("#IGNORE#")> Public Property finished As String
        <System.ComponentModel.DefaultValueAttribute(0)> Public Property city_postalcode As Integer
        <System.ComponentModel.DefaultValueAttribute("#IGNORE#")> Public Property city_name As String
        <System.ComponentModel.DefaultValueAttribute("#IGNORE#")> Public Property street As String
        <System.ComponentModel.DefaultValueAttribute("#IGNORE#")> Public Property housenumber As String
        <System.ComponentModel.DefaultValueAttribute("#IGNORE#")> Public Property address_additional As String
    End Class
    ''' <summary>
    ''' Upsert answer. The update functions read only status and result.id from it.
    ''' </summary>
    Public Class dratenexInterface_KostenstelleResult
        Public Property status As String
        Public Property result As dratenexInterface_KostenstelleResult_result
    End Class
    Public Class dratenexInterface_KostenstelleResult_result
        ''' <summary>
        ''' This id is written into DRATENEX_ID of GEBST or BBKSTK after a successful upsert.
        ''' </summary>
        Public Property id As Integer
        Public Property [structure] As String
        Public Property costcentre As String
        ''' <summary>
        ''' These are non-nullable Date and Double properties, which is why the upsert answer is
        ''' parsed with NullValueHandling.Ignore.
        ''' </summary>
        Public Property finished As Date
        Public Property created As Date
        Public Property modified As Date
        Public Property lat As Double
        Public Property lng As Double
        Public Property street As String
        Public Property housenumber As String
        Public Property housenumber_additional As String
        Public Property address_additional As String
        Public Property polier As String
        Public Property bauleiter As String
        Public Property city As dratenexInterface_KostenstelleResult_result_City

    End Class
    Public Class dratenexInterface_KostenstelleResult_result_City
        Public Property id As Integer
        Public Property city As String
        Public Property postalcode As String
    End Class
    ''' <summary>
    ''' Answer of the cost-centre list, whose result array becomes the rows of
    ''' dratenexInterfaceBaustelleListe.
    ''' </summary>
    Public Class dratenexInterface_KostenstelleListe
        Public Property status As String
        Public Property result As dratenexInterface_KostenstelleListe_result()
    End Class
    Public Class dratenexInterface_KostenstelleListe_result
        ''' <summary>
        ''' The id arrives as text and becomes a Long only in the returned table.
        ''' </summary>
        Public Property id As String
        Public Property costcentre As String
        Public Property [structure] As String
    End Class

    ''' <summary>
    ''' Body of the setLabel request. labelId is sent as text, for example {"labelId":"3"}.
    ''' </summary>
    Public Class dratenexInterface_KostenstelleSetLabel
        Public Property labelId As String
    End Class

    ''' <summary>
    ''' Answer of the kontrool login. Only a non-empty token counts as success.
    ''' </summary>
    Public Class tabyakontrool_token
        Public Property token As String
    End Class

    ''' <summary>
    ''' heapLogic is held as text and compared case-insensitively with "true", so "True" and "TRUE"
    ''' both mark a bulk device.
    ''' </summary>
    Public Class tabyakontrool_ArticleEntity
        Public Property id As String
        Public Property name As String
        Public Property description As String
        Public Property heapLogic As String
        Public Property articlenumber As String
        Public Property manufacturer As tabyakontrool_Manufacturer
    End Class
    Public Class tabyakontrool_Manufacturer
        Public Property name As String
    End Class
    Public Class tabyakontrool_ArticleSpecifications
        Public Property NUMGIO As String
        Public Property CATEGORIE As String
        Public Property DERNIERDETYPE As String
        Public Property GENRE As String
        Public Property MARQUE As String
        Public Property COCHACACH As String
        Public Property DERNIERDEPLAQUE As String
        Public Property PREMIERDEDATE As String
        Public Property CHASSIS As String
        Public Property EURONORM As String
        Public Property KW As String
        Public Property CCM As String
        Public Property HUILE As String
        Public Property COULEUR As String
        Public Property PNEUS As String
        Public Property CODRADIO As String
        Public Property CODMOT As String
        Public Property PLACES As String
        Public Property QUALIFICATION As String
        Public Property ASSURANCE As String
        Public Property POLICE As String
        Public Property NOUVEAU As String
        Public Property DATECREAT As String
        Public Property TACHODIGIT As String
        Public Property LEASING As String
        Public Property DATRACHLEAS As String
        Public Property PROP As String
        Public Property DET As String
        Public Property FOURNISSEUR As String
        Public Property VALACHAT As String
        Public Property VALASS As String
        Public Property DATFACT As String
        Public Property ANNCONST As String
        Public Property CLECARB As String
        Public Property CARB As String
        Public Property GPRS_ID As String
        Public Property [REM] As String
        Public Property [OPTION] As String
        Public Property REVIS_PROPOSITION_MANUELLE As String
        Public Property GARANTIE_KM As String
        Public Property GARANTIE_ANS_FIN As String
        Public Property NIV_ASS_DEG_MAT As String
        Public Property DATE_AGREGA As String
        Public Property REF_DOC_AGREGA As String
    End Class
    Public Class tabyakontrool_ArticleAdditionalArticle
        Public Property Maschinensteuerung As String
        Public Property Vermieter As String
        Public Property Schnellwechsler As String
    End Class
    Public Class tabyakontrool_ArticleAdditionalArticleEntity
        Public Property Referenzgeraet As String
    End Class
    Public Class tabyakontrool_ArticleAdditional
        Public Property article As tabyakontrool_ArticleAdditionalArticle
        Public Property articleEntity As tabyakontrool_ArticleAdditionalArticleEntity
    End Class
    ''' <summary>
    ''' This is the device record of /rest/geraet and /rest/geraetdirekt. Apart from quantity, which
    ''' is an Integer, its scalars are strings and are converted with the telleRio functions when
    ''' staged.
    ''' </summary>
    Public Class tabyakontrool_Article
        Public Property id As String
        Public Property name As String
        Public Property inventorynumber As String
        Public Property serialnumber As String
        Public Property description As String
        Public Property articleEntity As tabyakontrool_ArticleEntity
        Public Property quantity As Integer
        Public Property endOfLife As String
        Public Property updatedAt As String
        Public Property createdAt As String
        Public Property purchaseDate As String
        Public Property purchasePrice As String
        Public Property group As String
        Public Property subgroup As String
        Public Property pricePerDay As String
        Public Property externalId As String
        Public Property costcenter As String
        Public Property specifications As tabyakontrool_ArticleSpecifications
        Public Property additional As tabyakontrool_ArticleAdditional
    End Class
    ''' <summary>
    ''' Body of the device PUT. A pricePerDay left at Nothing is omitted by the serializer settings
    ''' used in tabyakontroolUpdateGeraet.
    ''' </summary>
    Public Class tabyakontrool_ArticleUpdateGNR_PREIS
        Public Property externalId As String
        Public Property pricePerDay As String
    End Class
    ''' <summary>
    ''' One element of the device list array, copied column by column into the string table of
    ''' tabyakontroolGeraeteListe.
    ''' </summary>
    Public Class tabyakontrool_ArticleListe
        Public Property id As String
        Public Property inventorynumber As String
        Public Property externalId As String
    End Class
    ''' <summary>
    ''' Both values arrive as text and are converted with GLModule.iBSInt when a movement is staged.
    ''' </summary>
    Public Class tabyakontrool_Additional
        Public Property belegart As String
        Public Property einsatzart As String
    End Class
    ''' <summary>
    ''' Shape of one REST movement. Every scalar is text and is converted while it is being staged
    ''' in GETABYABEWEGUNG.
    ''' </summary>
    Public Class tabyakontrool_Bewegung
        Public Property source As String
        Public Property target As String
        ''' <summary>
        ''' The brackets let the Visual Basic keyword Date serve as a property name, so the JSON key
        ''' stays "date".
        ''' </summary>
        Public Property [date] As String
        Public Property id As String
        Public Property articleId As String
        Public Property externalId As String
        Public Property inventorynumber As String
        Public Property quantity As String
        Public Property unoccupation As String
        Public Property additional As tabyakontrool_Additional
    End Class

    ''' <summary>
    ''' Body of the device upsert POST. purchasePrice is a Double, so it is sent as a JSON number,
    ''' not as text.
    ''' </summary>
    Public Class tabyakontrool_UPSERT_Article
        Public Property name As String
        Public Property costcenter As String
        Public Property serialnumber As String
        Public Property inventorynumber As String
        Public Property articleEntity As tabyakontrool_UPSERT_Article_ArticleEntity
        Public Property purchaseDate As String
        Public Property purchasePrice As Double
        Public Property description As String
        Public Property additional As String

    End Class
    ''' <summary>
    ''' Nested article entity of the upsert body. Its Boolean isRentable is dropped from the JSON
    ''' whenever it is False.
    ''' </summary>
    Public Class tabyakontrool_UPSERT_Article_ArticleEntity
        Public Property name As String
        Public Property description As String
        Public Property manufacturer As String
        Public Property costtype As String
        Public Property unit As String
        Public Property isRentable As Boolean
        Public Property articleEntityGroup As String
    End Class

    ''' <summary>
    ''' Root of the bulk-device GraphQL answer, in the form {"data":{"articleEntities":[…]}}. If
    ''' data is missing, the loop in tabyakontroolLeseMengengeraete throws.
    ''' </summary>
    Public Class tabyakontrool_QUERY_Mengengeraete
        Public Property data As tabyakontrool_QUERY_Mengengeraete_Data
    End Class
    Public Class tabyakontrool_QUERY_Mengengeraete_Data
        Public Property articleEntities As tabyakontrool_QUERY_Mengengeraete_Data_ArticleEntity()
    End Class
    Public Class tabyakontrool_QUERY_Mengengeraete_Data_ArticleEntity
        Public Property id As String
        Public Property name As String
        Public Property articlenumber As String
        Public Property mainCostcenter As String
        Public Property heapLogic As String
        Public Property updatedAt As String
        Public Property additional As tabyakontrool_QUERY_Mengengeraete_Data_ArticleEntity_Additional

    End Class
    ''' <summary>
    ''' TELLERIO_NEIN is matched by its exact JSON key inside additional and is read only for the
    ''' VERARBEITET mark.
    ''' </summary>
    Public Class tabyakontrool_QUERY_Mengengeraete_Data_ArticleEntity_Additional
        Public Property Referenzgeraet As String
        Public Property TELLERIO_NEIN As String
    End Class

    ''' <summary>
    ''' Root of the posting-record GraphQL answer. data and postingRecords are both checked for
    ''' Nothing before use.
    ''' </summary>
    Public Class tabyakontrool_QUERY_MGBewegungen
        Public Property data As tabyakontrool_QUERY_MGBewegungen_Data
    End Class
    Public Class tabyakontrool_QUERY_MGBewegungen_Data
        Public Property postingRecords As tabyakontrool_QUERY_MGBewegungen_PostingRecord()
    End Class
    ''' <summary>
    ''' One posting record from the GraphQL fragment. Its topology, state, articleEntity and the
    ''' originating or following record feed the GETABYABEWMG row.
    ''' </summary>
    Public Class tabyakontrool_QUERY_MGBewegungen_PostingRecord
        Public Property id As String
        Public Property createdAt As String
        Public Property updatedAt As String
        Public Property articleEntityId As String
        Public Property articleEntity As tabyakontrool_QUERY_MGBewegungen_ArticleEntity

        Public Property stateId As String
        Public Property state As tabyakontrool_QUERY_MGBewegungen_State

        Public Property topologyId As String
        Public Property topology As tabyakontrool_QUERY_MGBewegungen_Topology

        Public Property userId As String
        Public Property user As tabyakontrool_QUERY_MGBewegungen_User

        Public Property endOfLife As String
        ''' <summary>
        ''' quantity is an Integer here, so a fractional value in the answer would fail
        ''' deserialization rather than be rounded.
        ''' </summary>
        Public Property quantity As Integer

        Public Property actingUserId As String
        Public Property actingUser As tabyakontrool_QUERY_MGBewegungen_User

        Public Property signal As String
        Public Property articleId As String
        Public Property rootCostcenterTopology As tabyakontrool_QUERY_MGBewegungen_RootCostcenterTopology
        Public Property originatingPostingRecordId As String
        ''' <summary>
        ''' The originating and following records use separate classes without further nesting,
        ''' matching the fragment, which requests no deeper links for them.
        ''' </summary>
        Public Property originatingPostingRecord As tabyakontrool_QUERY_MGBewegungen_OriginatingPostingRecord
        Public Property followingPostingRecord As tabyakontrool_QUERY_MGBewegungen_FollowingPostingRecord

    End Class
    Public Class tabyakontrool_QUERY_MGBewegungen_ArticleEntity
        Public Property id As String
        Public Property name As String
        Public Property articlenumber As String
    End Class
    Public Class tabyakontrool_QUERY_MGBewegungen_State
        Public Property identifier As String
    End Class
    ''' <summary>
    ''' costcenter is text and is converted with GLModule.iBSLng for DRATENEX_SOURCE and
    ''' DRATENEX_TARGET.
    ''' </summary>
    Public Class tabyakontrool_QUERY_MGBewegungen_Topology
        Public Property id As String
        Public Property name As String
        Public Property costcenter As String
    End Class
    Public Class tabyakontrool_QUERY_MGBewegungen_User
        Public Property id As String
        Public Property firstname As String
        Public Property lastname As String
        Public Property email As String
    End Class

    Public Class tabyakontrool_QUERY_MGBewegungen_RootCostcenterTopology
        Public Property id As String
        Public Property name As String
        Public Property costcenter As String
    End Class
    ''' <summary>
    ''' Mirrors the posting record fields requested through PostingRecordFragment. Only its topology
    ''' is read, as the first choice for the source cost centre.
    ''' </summary>
    Public Class tabyakontrool_QUERY_MGBewegungen_OriginatingPostingRecord
        Public Property id As String
        Public Property createdAt As String
        Public Property updatedAt As String
        Public Property articleEntityId As String
        Public Property articleEntity As tabyakontrool_QUERY_MGBewegungen_ArticleEntity

        Public Property stateId As String
        Public Property state As tabyakontrool_QUERY_MGBewegungen_State

        Public Property topologyId As String
        Public Property topology As tabyakontrool_QUERY_MGBewegungen_Topology

        Public Property userId As String
        Public Property user As tabyakontrool_QUERY_MGBewegungen_User

        Public Property endOfLife As String
        Public Property quantity As Integer

        Public Property actingUserId As String
        Public Property actingUser As tabyakontrool_QUERY_MGBewegungen_User

        Public Property signal As String
        Public Property articleId As String
        Public Property rootCostcenterTopology As tabyakontrool_QUERY_MGBewegungen_RootCostcenterTopology
    End Class
    ''' <summary>
    ''' Same fields as the originating record. Its topology is used for the source only when the
    ''' originating record or its topology is absent.
    ''' </summary>
    Public Class tabyakontrool_QUERY_MGBewegungen_FollowingPostingRecord
        Public Property id As String
        Public Property createdAt As String
        Public Property updatedAt As String
        Public Property articleEntityId As String
        Public Property articleEntity As tabyakontrool_QUERY_MGBewegungen_ArticleEntity

        Public Property stateId As String
        Public Property state As tabyakontrool_QUERY_MGBewegungen_State

        Public Property topologyId As String
        Public Property topology As tabyakontrool_QUERY_MGBewegungen_Topology

        Public Property userId As String
        Public Property user As tabyakontrool_QUERY_MGBewegungen_User

        Public Property endOfLife As String
        Public Property quantity As Integer

        Public Property actingUserId As String
        Public Property actingUser As tabyakontrool_QUERY_MGBewegungen_User

        Public Property signal As String
        Public Property articleId As String
        Public Property rootCostcenterTopology As tabyakontrool_QUERY_MGBewegungen_RootCostcenterTopology
    End Class

End Module
