' Reads and writes per-document values on the server object held in GLDLLVar.ELO_Server, and sets
' a status index field for documents tied to a payment proposal through an HTTP function call.
' Each server method first calls EloOpen(False) when GLDLLVar.ELO_Server is Nothing and returns
' False if it is still Nothing. It then selects the object with PrepareObject before reading or
' changing its properties. Changes to objXDate, objVDate and ObjFlags are followed by
' UpdateObject. ELOAPI_BUCHUNG_IN_ZAVO_Init loads archive idents from the database and keeps those
' starting with "DMS-". It then calls ELOAPI_BUCHUNG_IN_ZAVO for each one, which logs in once and
' reuses the ticket through its ByRef structure.
Imports Newtonsoft.Json
Imports System.DirectoryServices.AccountManagement
Imports WinSCP

Partial Public Module DMSELO

    ''' <summary>
    ''' For every row of ue_dtTreffer, the object named by its ObjectId column is prepared. Its
    ''' objXDate is then overwritten with the date from attribute ue_DatumAttribNo, but only when
    ''' the two differ and the attribute date is later than Date's Nothing value (Date.MinValue). An
    ''' attribute that converts to the minimum date therefore never replaces an existing date. An
    ''' exception stops the loop with earlier rows already saved, shows a message and returns the
    ''' function's default False.
    ''' </summary>
    Public Function EloSetzeobjXDate(ByVal ue_DatumAttribNo As Integer, ByRef ue_dtTreffer As DataTable) As Boolean
        Dim lo_BestTagNo As Integer = 0
        Dim lo_curLine As Integer = -1
        Try
            If GLDLLVar.ELO_Server Is Nothing Then
                EloOpen(False)
            End If
            If GLDLLVar.ELO_Server Is Nothing Then
                EloSetzeobjXDate = False
                Exit Function
            End If
            For n As Integer = 0 To ue_dtTreffer.Rows.Count - 1
                GLDLLVar.ELO_Server.PrepareObject(iBSInt(ue_dtTreffer.Rows(n).Item("ObjectId")), 0, 0)
                Dim dt1 As Date = iBSDate(GLDLLVar.ELO_Server.objXDate)
                ' Example: if objXDate holds day A and the attribute holds a later day B, they
                ' differ and B is above the minimum, so objXDate becomes B and is saved. If the
                ' attribute converts to Date.MinValue, nothing is written.
                If dt1 <> iBSDate(GLDLLVar.ELO_Server.GetObjAttrib(ue_DatumAttribNo)) AndAlso iBSDate(GLDLLVar.ELO_Server.GetObjAttrib(ue_DatumAttribNo)) > Nothing Then
                    GLDLLVar.ELO_Server.objXDate = iBSDate(GLDLLVar.ELO_Server.GetObjAttrib(ue_DatumAttribNo))
                    GLDLLVar.ELO_Server.UpdateObject()
                End If
            Next
            EloSetzeobjXDate = True

        Catch objException As Exception
            MessageBox.Show(CStr(lo_curLine))
            MessageBox.Show(objException.Message, "EloSetzeobjXDate", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' ue_objVDate is reset to Nothing first, so on a False return, or when the object has no
    ''' objVDate, the caller gets Date's Nothing value. A non-empty objVDate goes through CDate,
    ''' which throws for text that is not a date and so ends in the Catch.
    ''' </summary>
    Friend Function EloErmittleobjVDate(ByVal ue_ObjektID As String, ByRef ue_objVDate As Date) As Boolean
        Dim lo_ObjId As Integer = 0
        Try
            ue_objVDate = Nothing
            If GLDLLVar.ELO_Server Is Nothing Then
                EloOpen(False)
            End If
            If GLDLLVar.ELO_Server Is Nothing Then
                EloErmittleobjVDate = False
                Exit Function
            End If
            ' Mid from position 5 drops the first four characters, e.g. "DMS-1234" gives "1234".
            ' This matches the prefix that ELOAPI_BUCHUNG_IN_ZAVO_Init filters on.
            lo_ObjId = iBSInt(Mid(ue_ObjektID, 5))
            GLDLLVar.ELO_Server.PrepareObject(lo_ObjId, 0, 0)
            If iBSStr(GLDLLVar.ELO_Server.objVDate) <> "" Then
                ue_objVDate = CDate(GLDLLVar.ELO_Server.objVDate)
            End If
            EloErmittleobjVDate = True

        Catch objException As Exception
            MessageBox.Show(objException.Message, "EloErmittleobjVDate", MessageBoxButtons.OK, MessageBoxIcon.Error)
            EloErmittleobjVDate = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Walks the object's notes with FindFirstNote and FindNextNote for as long as they return 1.
    ''' It hands back the text of the first note that begins with "gebucht". ue_NoteText stays empty
    ''' when no note matches, and True then only means the lookup ran without an exception.
    ''' </summary>
    Friend Function EloErmittlePN_Gebucht(ByVal ue_ObjektID As String, ByRef ue_NoteText As String) As Boolean
        Dim lo_ObjId As Integer = 0
        Dim fVal As Integer = 0
        Try
            ue_NoteText = ""
            If GLDLLVar.ELO_Server Is Nothing Then
                EloOpen(False)
            End If
            If GLDLLVar.ELO_Server Is Nothing Then
                EloErmittlePN_Gebucht = False
                Exit Function
            End If
            lo_ObjId = iBSInt(Mid(ue_ObjektID, 5))
            GLDLLVar.ELO_Server.PrepareObject(lo_ObjId, 0, 0)
            fVal = CInt(GLDLLVar.ELO_Server.FindFirstNote)
            Do While fVal = 1
                ' ToLower makes the prefix test ignore letter case, so a note starting "Gebucht"
                ' or "GEBUCHT" also matches.
                If iBSStr(GLDLLVar.ELO_Server.NoteText).ToLower.StartsWith("gebucht") Then
                    ue_NoteText = iBSStr(GLDLLVar.ELO_Server.NoteText)
                    Exit Do
                End If
                fVal = CInt(GLDLLVar.ELO_Server.FindNextNote)
            Loop
            EloErmittlePN_Gebucht = True

        Catch objException As Exception
            MessageBox.Show(objException.Message, "EloErmittlePN_Gebucht", MessageBoxButtons.OK, MessageBoxIcon.Error)
            EloErmittlePN_Gebucht = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Reports in ue_Volltext whether the bit with value 64 is set in ObjFlags; the function's own
    ''' return value only signals success. Example: 67 And 64 gives 64, so True; 3 And 64 gives 0,
    ''' so False.
    ''' </summary>
    Friend Function EloErmittleVolltext(ByVal ue_ObjektID As String, ByRef ue_Volltext As Boolean) As Boolean
        Dim lo_ObjId As Integer = 0
        Try
            ue_Volltext = False
            If GLDLLVar.ELO_Server Is Nothing Then
                EloOpen(False)
            End If
            If GLDLLVar.ELO_Server Is Nothing Then
                EloErmittleVolltext = False
                Exit Function
            End If
            lo_ObjId = iBSInt(Mid(ue_ObjektID, 5))
            GLDLLVar.ELO_Server.PrepareObject(lo_ObjId, 0, 0)
            If (GLDLLVar.ELO_Server.ObjFlags And 64) = 64 Then
                ue_Volltext = True
            Else
                ue_Volltext = False
            End If
            EloErmittleVolltext = True

        Catch objException As Exception
            MessageBox.Show(objException.Message, "EloErmittleVolltext", MessageBoxButtons.OK, MessageBoxIcon.Error)
            EloErmittleVolltext = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Writes ue_objVDate only when the object's objVDate is empty, so an existing value is never
    ''' overwritten. Repeated calls leave the first stored date in place, and True is returned
    ''' whether or not a write happened.
    ''' </summary>
    Public Function EloSetzeobjVDate(ByVal ue_ObjektID As String, ByVal ue_objVDate As Date) As Boolean
        Dim lo_ObjId As Integer = 0
        Try
            If GLDLLVar.ELO_Server Is Nothing Then
                EloOpen(False)
            End If
            If GLDLLVar.ELO_Server Is Nothing Then
                EloSetzeobjVDate = False
                Exit Function
            End If
            lo_ObjId = iBSInt(Mid(ue_ObjektID, 5))
            GLDLLVar.ELO_Server.PrepareObject(lo_ObjId, 0, 0)
            If iBSStr(GLDLLVar.ELO_Server.objVDate) = "" Then
                GLDLLVar.ELO_Server.objVDate = ue_objVDate
                GLDLLVar.ELO_Server.UpdateObject()
            End If
            EloSetzeobjVDate = True

        Catch objException As Exception
            MessageBox.Show(objException.Message, "EloSetzeobjVDate", MessageBoxButtons.OK, MessageBoxIcon.Error)
            EloSetzeobjVDate = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Adds a note carrying ue_NoteText, with 3 as the second argument, to the prepared object.
    ''' Existing notes are not checked, so each call adds another note. A caller that wants only one
    ''' can test first with EloErmittlePN_Gebucht.
    ''' </summary>
    Public Function EloSetzePN_Gebucht(ByVal ue_ObjektID As String, ByVal ue_NoteText As String) As Boolean
        Dim lo_ObjId As Integer = 0
        Try
            If GLDLLVar.ELO_Server Is Nothing Then
                EloOpen(False)
            End If
            If GLDLLVar.ELO_Server Is Nothing Then
                EloSetzePN_Gebucht = False
                Exit Function
            End If
            lo_ObjId = iBSInt(Mid(ue_ObjektID, 5))
            GLDLLVar.ELO_Server.PrepareObject(lo_ObjId, 0, 0)
            GLDLLVar.ELO_Server.AddNote(lo_ObjId, 3, ue_NoteText)
            EloSetzePN_Gebucht = True

        Catch objException As Exception
            MessageBox.Show(objException.Message, "EloSetzeobjVDate", MessageBoxButtons.OK, MessageBoxIcon.Error)
            EloSetzePN_Gebucht = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Ors the 64 bit into ObjFlags and saves only when that bit is missing, keeping all other
    ''' bits. Example: 3 becomes 67 and is saved, while 67 is left alone and UpdateObject is not
    ''' called.
    ''' </summary>
    Public Function EloSetzeVolltext(ByVal ue_ObjektID As String) As Boolean
        Dim lo_ObjId As Integer = 0
        Try
            If GLDLLVar.ELO_Server Is Nothing Then
                EloOpen(False)
            End If
            If GLDLLVar.ELO_Server Is Nothing Then
                EloSetzeVolltext = False
                Exit Function
            End If
            lo_ObjId = iBSInt(Mid(ue_ObjektID, 5))
            GLDLLVar.ELO_Server.PrepareObject(lo_ObjId, 0, 0)
            If (GLDLLVar.ELO_Server.ObjFlags And 64) <> 64 Then
                GLDLLVar.ELO_Server.ObjFlags = GLDLLVar.ELO_Server.ObjFlags Or 64
                GLDLLVar.ELO_Server.UpdateObject()
            End If
            EloSetzeVolltext = True

        Catch objException As Exception
            MessageBox.Show(objException.Message, "EloSetzeobjVDate", MessageBoxButtons.OK, MessageBoxIcon.Error)
            EloSetzeVolltext = False
            Exit Function
        End Try

    End Function

#Region "Hilfsfunktionen"

    ''' <summary>
    ''' Scans attribute indexes of GLDLLVar.ELO_Server for a name exactly equal to ue_FeldName and
    ''' returns the first matching index, or -1. An exception, such as one raised while the server
    ''' object is Nothing, is reported through Fehlermeldung and also yields -1.
    ''' </summary>
    Private Function ErmittleFeldIndex(ByVal ue_FeldName As String) As Integer
        Try
            Dim n As Integer = 0
            Do
                If GLDLLVar.ELO_Server.GetObjAttribName(n) = ue_FeldName Then
                    ErmittleFeldIndex = n
                    Exit Function
                End If
                n += 1
            Loop While n <= 100
            ErmittleFeldIndex = -1
        Catch objException As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, objException, False, "")
            ErmittleFeldIndex = -1
        End Try

    End Function

    ''' <summary>
    ''' Uses the same 0 to 100 scan for masks. Each index is loaded with ReadObjMask, then its
    ''' ObjMName is compared with ue_Maskenname, so the read must come before the comparison. The
    ''' first match is returned, or -1 when none matches or an exception is reported through
    ''' Fehlermeldung.
    ''' </summary>
    Private Function ErmittleSuchmaske(ByVal ue_Maskenname) As Integer
        Try
            Dim n As Integer = 0
            Do
                GLDLLVar.ELO_Server.ReadObjMask(n)
                If GLDLLVar.ELO_Server.ObjMName = ue_Maskenname Then
                    ErmittleSuchmaske = n
                    Exit Function
                End If
                n += 1
            Loop While n <= 100
            ErmittleSuchmaske = -1
        Catch objException As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, objException, False, "")
            ErmittleSuchmaske = -1
        End Try
    End Function

#End Region

#Region "ELO API"

    ''' <summary>
    ''' Sets the index field TELLERIO_FRSTATUS of one object by posting JSON to a server-side
    ''' function over HTTP. It writes "ZAVO" for any Funktion other than loeschen, and an empty
    ''' string for loeschen. The structure is ByRef, so a ticket obtained here is written back and a
    ''' loop of calls logs in only once. True means the request completed without an exception; the
    ''' response body is never read.
    ''' </summary>
    Public Function ELOAPI_BUCHUNG_IN_ZAVO(ByRef ue_ELOAPI_BUCHUNG_IN_ZAVO As structELOAPI_BUCHUNG_IN_ZAVO) As Boolean
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing

        Dim loAddress As String = ""
        Dim loSendData As String = ""
        Dim loReceiveData As String = ""

        Try
            'Wenn noch kein Login erfolgt ist...
            If ue_ELOAPI_BUCHUNG_IN_ZAVO.ELOAPITicket = "" Then
                'Login erfolgen lassen...
                ue_ELOAPI_BUCHUNG_IN_ZAVO.ELOAPITicket = ELOAPI_LOGIN(True)
                ' A blank ticket from ELOAPI_LOGIN means no session exists, so nothing is sent and
                ' False is returned.
                If ue_ELOAPI_BUCHUNG_IN_ZAVO.ELOAPITicket.Trim = "" Then
                    Return False
                End If
            End If

            'Setzen des MetaData-Wertes...
            '############################################################################################################
            Dim objMetadaBUCHUNG_IN_ZAVO As New jsonsetMetada_BUCHUNG_IN_ZAVO
            objMetadaBUCHUNG_IN_ZAVO.objId = ue_ELOAPI_BUCHUNG_IN_ZAVO.ObjektId.Trim
            Dim objIndexfield As New jsonsetMetada_BUCHUNG_IN_ZAVO_Indexfield
            objMetadaBUCHUNG_IN_ZAVO.indexfields = objIndexfield
            If ue_ELOAPI_BUCHUNG_IN_ZAVO.Funktion = enumELOAPI_BUCHUNG_IN_ZAVO_Funktion.loeschen Then
                objMetadaBUCHUNG_IN_ZAVO.indexfields.TELLERIO_FRSTATUS = ""
            Else
                objMetadaBUCHUNG_IN_ZAVO.indexfields.TELLERIO_FRSTATUS = "ZAVO"
            End If

            ' Example: ObjektId "4711" with Funktion Setzen fills objId with "4711" and
            ' TELLERIO_FRSTATUS with "ZAVO" before the object is serialized.
            loSendData = JsonConvert.SerializeObject(objMetadaBUCHUNG_IN_ZAVO, Formatting.Indented)
            'Modifizieren des MetaData-Wertes...
            loAddress = GLDLLVar.ELO_HTTPrequest + "/api/misc/functions/RF_gallatia_ibs_function_SetMetada"
            ' With extended logging on, the exact JSON body is written to the log before the
            ' request is made.
            If GLDLLVar.ELO_ProtokollErweitert = True Then SchreibeADLOGBUCH("DMSELO", "ELOAPI", "RF_gallatia_ibs_function_SetMetada [BUCHUNG_IN_ZAVO]", loSendData)
            request = System.Net.HttpWebRequest.Create(loAddress)
            ' A timeout of zero or less leaves the HttpWebRequest default in place.
            If GLDLLVar.ELO_RESTtimeout > 0 Then request.Timeout = CInt(GLDLLVar.ELO_RESTtimeout)
            ' The session ticket is sent as a cookie header, not inside the JSON body.
            request.Headers.Add("Cookie", "ticket=" & ue_ELOAPI_BUCHUNG_IN_ZAVO.ELOAPITicket)
            request.Method = "POST"
            request.ContentType = "application/json"

            ' The Using block closes the request stream and so completes the body before
            ' GetResponse is called.
            Using writer = New System.IO.StreamWriter(request.GetRequestStream())
                writer.Write(loSendData)
            End Using
            '############################################################################################################

            response = request.GetResponse()
            ' GetResponse throws a WebException for error status codes, which the Catch turns into
            ' False. Reaching this line means the call returned a success status.
            response.Close()
            response = Nothing
            Return True


        Catch objException As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, objException, False, "")
            Return False
        Finally
            ' Closes the response only when an exception was raised after it was obtained; on the
            ' normal path it is already Nothing.
            If response IsNot Nothing Then
                response.Close()
                response = Nothing
            End If

        End Try

    End Function

    ''' <summary>
    ''' Collects the archive idents for the current firm and for the payment proposal id in
    ''' ue_drFIZAHLVERKEHR, skipping rows marked '*' in KZ_SPERRE. It then sets the status field on
    ''' each matching document via ELOAPI_BUCHUNG_IN_ZAVO. The result of each per-document call is
    ''' ignored, so True only says the query and the loop finished without an exception.
    ''' </summary>
    Public Function ELOAPI_BUCHUNG_IN_ZAVO_Init(ue_drFIZAHLVERKEHR As DataRow) As Boolean
        Dim fIXCON As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim fCONN As EloixClient.IndexServer.IXConnection = Nothing
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing

        Dim loAddress As String = ""
        Dim loSendData As String = ""
        Dim loReceiveData As String = ""

        Dim oCN As Odbc.OdbcConnection = Nothing
        Dim oCMD As Odbc.OdbcCommand = Nothing
        Dim oAdp As Odbc.OdbcDataAdapter = Nothing

        Dim oTable As New DataTable

        Try
            oCN = New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)
            oCMD = New Odbc.OdbcCommand

            With oCMD
                .Connection = oCN
                .CommandText = "SELECT DISTINCT IDENT_ARCHIV FROM FIZADAOP " +
                               "WHERE FIRMA = ? " +
                               "  AND BENUTZER = ? " +
                               "  AND KZ_SPERRE <> '*'"
                .CommandType = CommandType.Text
                ' ODBC binds the ? placeholders by position, so FIRMA must be added before
                ' BENUTZER to match the order in the WHERE clause.
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GLDLLVar.Firma
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = iBSStr(ue_drFIZAHLVERKEHR.Item("ID_ZAHLVORSCHLAG"))
            End With
            oAdp = New Odbc.OdbcDataAdapter(oCMD)
            ' Fill opens the closed connection itself and closes it again afterwards.
            oAdp.Fill(oTable)
            'Data-Column ObjectID erzeugen...
            oTable.Columns.Add("ObjectId", GetType(String))
            'Dokumente auflisten...
            For n As Integer = oTable.Rows.Count - 1 To 0 Step -1
                ' The loop runs backwards because RemoveAt shifts later rows down, and a forward
                ' loop would skip the row after each removal. Example: "DMS-4711  " keeps ObjectId
                ' "4711", while "ARC-12" is removed.
                If iBSStr(oTable.Rows(n).Item("IDENT_ARCHIV")).StartsWith("DMS-") = True Then
                    'Setzen der ObjectId...
                    oTable.Rows(n).Item("ObjectId") = Mid(iBSStr(oTable.Rows(n).Item("IDENT_ARCHIV")), 5).TrimEnd
                Else
                    oTable.Rows.RemoveAt(n)
                End If
            Next

            'Buchung setzen für alle Dokumente...
            'Login...
            Dim oELOAPI_BUCHUNG_IN_ZAVO As New structELOAPI_BUCHUNG_IN_ZAVO
            ' The empty ticket makes the first ELOAPI_BUCHUNG_IN_ZAVO call log in. The ByRef
            ' structure then carries that ticket into every later iteration.
            oELOAPI_BUCHUNG_IN_ZAVO.ELOAPITicket = ""

            For Each oDataRow As DataRow In oTable.Rows
                oELOAPI_BUCHUNG_IN_ZAVO.ObjektId = iBSStr(oDataRow.Item("ObjectId"))
                oELOAPI_BUCHUNG_IN_ZAVO.Funktion = enumELOAPI_BUCHUNG_IN_ZAVO_Funktion.Setzen
                ELOAPI_BUCHUNG_IN_ZAVO(oELOAPI_BUCHUNG_IN_ZAVO)
            Next

            ELOAPI_BUCHUNG_IN_ZAVO_Init = True
            Exit Function

        Catch objException As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, objException, False, "")
            ELOAPI_BUCHUNG_IN_ZAVO_Init = False
            Exit Function
        Finally
            ' Cleanup runs on both the success and the error path. The connection is closed only
            ' if it is still open, and then each ODBC object that was created is disposed.
            oTable.Dispose()

            If oAdp IsNot Nothing Then
                oAdp.Dispose()
            End If
            If oCMD IsNot Nothing Then
                oCMD.Dispose()
            End If
            If oCN IsNot Nothing Then
                If oCN.State <> ConnectionState.Closed Then
                    oCN.Close()
                End If
                oCN.Dispose()
            End If
            If fCONN IsNot Nothing Then
                fCONN.Logout()
                fCONN = Nothing
            End If
            If fIXCON IsNot Nothing Then
                fIXCON = Nothing
            End If
        End Try

    End Function

#End Region ' ELO API

End Module
