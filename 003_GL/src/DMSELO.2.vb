' Reads document-management data for bookkeeping records. One routine builds the index-field
' structure for an archived posting from two ODBC queries, run in order: first the mask definition
' in GLELOMASKEN, then the address reached through FIPERS. The index-server routines each open a
' short-lived session, read one object, keyword list or mask, and log out again in their Finally
' blocks. The two mask-listing routines first try the DMSELOix class and fall back to the shared
' ELO_Server object in iBSVariable.GLDLLVar only when that call returns False. Exceptions are
' caught inside each routine and turned into a False or empty-string result.
Imports EloixClient.IndexServer
Imports System.Data.Odbc

' //-----------------------------------------------------------------
' // ELO
' //-----------------------------------------------------------------
Partial Public Module DMSELO
    ''' <summary>
    ''' Fills ue_EloiBSFElder for one FIBUCH or FIRECHBU row. The mask row ue_GLELOMASKEN_ID has
    ''' slots FELD00 to FELD14, and each slot names the source of one of AttribValue00 to
    ''' AttribValue14. Returns True only after both lookups found exactly one row. On False the
    ''' structure may be partly filled, because fields are assigned as the method goes.
    ''' </summary>
    Public Function EloLadeEloiBSFelder(ue_GLELOMASKEN_ID As String, ue_Tabelle As String, ue_drFITabelle As DataRow,
                                        ByRef ue_EloiBSFElder As structEloiBSFelder) As Boolean
        Dim cnnView As OdbcConnection = Nothing
        Dim cmdView As OdbcCommand = Nothing
        Dim adpView As OdbcDataAdapter = Nothing
        Dim dtView As Data.DataTable = New Data.DataTable()
        Dim adpAdresse As OdbcDataAdapter = Nothing
        Dim dtAdresse As DataTable = New DataTable()
        Dim strAttribValue As String = ""
        Dim strEloFeld As String = ""
        Dim strKtoA As String = ""

        Try

            ' // Felder setzen
            Select Case ue_Tabelle
                Case "FIBUCH"
                    strKtoA = "SA"
                    ue_EloiBSFElder.MitPN = True
                Case "FIRECHBU"
                    strKtoA = "KTOA"
                    ue_EloiBSFElder.MitPN = False
                Case Else
                    MessageBox.Show("Fehlerhafter Übergabesatz.", "EloLadeEloiBSFelder", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
            End Select

            ' //-------------------------
            ' // DB-Verbindung erzeugen
            ' //-------------------------
            cnnView = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            cmdView = New OdbcCommand()
            cmdView.Connection = cnnView

            ' // Auftrag Verschlagwortung abfragen
            cmdView.CommandText = "SELECT * FROM GLELOMASKEN WHERE ID = ?"
            cmdView.CommandType = CommandType.Text
            ' ODBC binds ? markers by position, so the order of the Parameters.Add calls, not
            ' their names, decides which value fills which marker.
            cmdView.Parameters.Add("ID", OdbcType.VarChar).Value() = ue_GLELOMASKEN_ID
            adpView = New OdbcDataAdapter(cmdView)
            adpView.Fill(dtView)
            ' Zero rows and duplicate IDs both fail, because later code reads Rows(0) as the
            ' single mask definition.
            If dtView.Rows.Count <> 1 Then
                MessageBox.Show("Satz " & ue_GLELOMASKEN_ID & " fehlt in Tabelle GLELOMASKEN.", "EloLadeEloiBSFelder", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' A fresh command replaces the first one so that the mask ID parameter does not stay
            ' bound ahead of the three markers of the address query.
            cmdView.Dispose()
            cmdView = New OdbcCommand()
            cmdView.Connection = cnnView

            ' // Adresse nach Kto und Name abfragen
            cmdView.CommandText = "SELECT * FROM GLADRES WHERE " & _
                "IDENT = (SELECT IDENT_ADRESSE FROM FIPERS WHERE FIRMA = ? AND KTOA = ? AND KTO = ?)"
            cmdView.CommandType = CommandType.Text
            cmdView.Parameters.Add("FIPERS_FIRMA", OdbcType.Int).Value() =
                iBSInt(ue_drFITabelle("FIRMA"))
            cmdView.Parameters.Add("FIPERS_KTOA", OdbcType.Char).Value() =
                iBSStr(ue_drFITabelle(strKtoA))
            cmdView.Parameters.Add("FIPERS_KTO", OdbcType.Int).Value() =
                iBSLng(ue_drFITabelle("KTO"))

            adpAdresse = New OdbcDataAdapter(cmdView)
            adpAdresse.Fill(dtAdresse)
            ' Exactly one address row is required because NAME1 and the address-based attributes
            ' are read from Rows(0).
            If dtAdresse.Rows.Count <> 1 Then
                MessageBox.Show("Adresse fehlt.", "EloLadeEloiBSFelder", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ue_EloiBSFElder.KTOA = iBSStr(ue_drFITabelle(strKtoA)).TrimEnd()
            ue_EloiBSFElder.KTO = iBSLng(ue_drFITabelle("KTO"))
            ue_EloiBSFElder.NAME1 = iBSStr(dtAdresse.Rows.Item(0).Item("NAME1")).TrimEnd()
            ue_EloiBSFElder.MaskId = iBSInt(dtView.Rows.Item(0).Item("ELO_MASKID"))
            ' #12:00:00 AM# is the minimum Date value, so an unset booking date leaves ObjXDate at
            ' that minimum.
            If iBSDate(ue_drFITabelle("DAT_BELEG")) > #12:00:00 AM# Then
                ' Formatting to dd.MM.yyyy and converting back with CDate drops the time of day,
                ' so a value at 14:30 becomes midnight of the same day.
                ue_EloiBSFElder.ObjXDate = CDate(iBSDate(ue_drFITabelle("DAT_BELEG")).ToString("dd.MM.yyyy"))
            Else
                ue_EloiBSFElder.ObjXDate = #12:00:00 AM#
            End If

            ' There are fifteen slots. i.ToString("00") pads to two digits, so i = 7 reads column
            ' FELD07.
            For i As Integer = 0 To 14
                strEloFeld = "FELD" & i.ToString("00")
                strAttribValue = ""

                ' Each slot's text is a column name, and this case decides which row it is read
                ' from. NAME1, NAME2 and ORT come from the address. Unlisted names are read from
                ' ue_drFITabelle, so a name missing there raises an exception and the method
                ' returns False.
                Select Case iBSStr(dtView.Rows.Item(0).Item(strEloFeld)).TrimEnd()
                    Case ""
                        ' // Nix
                        strAttribValue = ""

                    ' The slot text doubles as the column name in the address row, so a slot
                    ' holding "ORT" yields the trimmed ORT of the address.
                    Case "NAME1", "NAME2", "ORT"
                        ' // Adressdaten
                        strAttribValue =
                            iBSStr(dtAdresse.Rows.Item(0).Item(iBSStr(dtView.Rows.Item(0).Item(strEloFeld)).TrimEnd())).TrimEnd()

                    Case "BETRAG_EU"
                        ' // Betrag in EURO
                        strAttribValue = iBSDbl(ue_drFITabelle("BETRAG_EU")).ToString("N2")

                    Case "DAT_BELEG"
                        ' // Datum
                        If iBSDate(ue_drFITabelle("DAT_BELEG")) > #12:00:00 AM# Then
                            strAttribValue = iBSDate(ue_drFITabelle("DAT_BELEG")).ToString("dd.MM.yyyy")
                        End If

                    ' "SA" maps to the account-type column chosen earlier, so for FIRECHBU it
                    ' returns the KTOA value.
                    Case "SA"
                        ' // Sachkonto
                        strAttribValue = iBSStr(ue_drFITabelle(strKtoA)).TrimEnd()

                    ' Example: a slot holding "KTO" copies the trimmed KTO column of the booking
                    ' row.
                    Case Else
                        strAttribValue =
                            iBSStr(ue_drFITabelle(iBSStr(dtView.Rows.Item(0).Item(strEloFeld)).TrimEnd())).TrimEnd()
                End Select

                ' Stores the value in the AttribValue field with the same two-digit number as i.
                Select Case i
                    Case 0
                        ue_EloiBSFElder.AttribValue00 = strAttribValue
                    Case 1
                        ue_EloiBSFElder.AttribValue01 = strAttribValue
                    Case 2
                        ue_EloiBSFElder.AttribValue02 = strAttribValue
                    Case 3
                        ue_EloiBSFElder.AttribValue03 = strAttribValue
                    Case 4
                        ue_EloiBSFElder.AttribValue04 = strAttribValue
                    Case 5
                        ue_EloiBSFElder.AttribValue05 = strAttribValue
                    Case 6
                        ue_EloiBSFElder.AttribValue06 = strAttribValue
                    Case 7
                        ue_EloiBSFElder.AttribValue07 = strAttribValue
                    Case 8
                        ue_EloiBSFElder.AttribValue08 = strAttribValue
                    Case 9
                        ue_EloiBSFElder.AttribValue09 = strAttribValue
                    Case 10
                        ue_EloiBSFElder.AttribValue10 = strAttribValue
                    Case 11
                        ue_EloiBSFElder.AttribValue11 = strAttribValue
                    Case 12
                        ue_EloiBSFElder.AttribValue12 = strAttribValue
                    Case 13
                        ue_EloiBSFElder.AttribValue13 = strAttribValue
                    Case 14
                        ue_EloiBSFElder.AttribValue14 = strAttribValue
                End Select
            Next

            ' //-----------------------------
            ' // Postnummern beizustellen?
            ' //-----------------------------
            If ue_EloiBSFElder.MitPN Then
                ' The global user name wins. USER_ANL, the user who created the row, is used only
                ' when no global name is set.
                If iBSVariable.GLDLLVar.Benutzername <> "" Then
                    ue_EloiBSFElder.PN_BenutzerName = iBSVariable.GLDLLVar.Benutzername
                Else
                    ue_EloiBSFElder.PN_BenutzerName = iBSStr(ue_drFITabelle("USER_ANL")).TrimEnd()
                End If
                ' .Date keeps only the day of DAT_ANL.
                ue_EloiBSFElder.PN_Datum = iBSDate(ue_drFITabelle("DAT_ANL")).Date
            End If

            Return True

        Catch objException As Exception
            ' The exception and the current stack trace go to Fehlermeldung; the caller sees only
            ' False.
            Dim objFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), objException, False, "")
            Return False
        Finally
            ' Disposal runs on every exit path, including the early Return False branches inside
            ' the Try.
            If Not dtAdresse Is Nothing Then dtAdresse.Dispose()
            If Not dtView Is Nothing Then dtView.Dispose()
            If Not adpAdresse Is Nothing Then adpAdresse.Dispose()
            If Not adpView Is Nothing Then adpView.Dispose()
            If Not cmdView Is Nothing Then cmdView.Dispose()
            If Not cnnView Is Nothing Then
                If cnnView.State <> Data.ConnectionState.Closed Then cnnView.Close()
                cnnView.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Tests index-server settings. It logs in with the given URL, user, password and optional
    ''' run-as user, checks out object "1" without a lock and shows that object's name as the
    ''' archive name. Any failure in login or checkout ends in False.
    ''' </summary>
    Public Function EloCheckIndexServer(ue_ELO_IndexserverURL As String, ue_ELO_Benutzer As String, ue_ELO_Passwort As String,
    Optional ue_ELO_RunAs As String = "") As Boolean
        Dim objConnFactory As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim objConnection As EloixClient.IndexServer.IXConnection = Nothing
        Dim strTemp As String = ""

        Try
            objConnFactory = New EloixClient.IndexServer.IXConnFactory(ue_ELO_IndexserverURL, "ELO-telleRio", "1.0")
            objConnection = objConnFactory.Create(ue_ELO_Benutzer, ue_ELO_Passwort, "iBSix", ue_ELO_RunAs)

            Dim objRetEditInfo As EloixClient.IndexServer.EditInfo = objConnection.Ix.checkoutSord("1",
            EloixClient.IndexServer.EditInfoC.mbSord, EloixClient.IndexServer.LockC.NO)
            Dim objRetSord As EloixClient.IndexServer.Sord = objRetEditInfo.sord

            ' The run-as name appears in the message only when one was given, so the message shows
            ' which identity was tested.
            If ue_ELO_RunAs = "" Then
                MessageBox.Show("Archivname: " & objRetSord.name, "EloCheckIndexServer", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Archivname: " & objRetSord.name & " [runAs=" & ue_ELO_RunAs & "]", "EloCheckIndexServer", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Return True

        Catch objException As Exception
            Dim objFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), objException, False, "")
            Return False
        Finally
            ' Logout runs in Finally, so a session opened before a failing checkout is still
            ' ended. If Create failed, objConnection is Nothing and there is nothing to log out.
            If objConnection IsNot Nothing Then
                objConnection.Logout()
                objConnection = Nothing
            End If
            If objConnFactory IsNot Nothing Then
                objConnFactory = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the child entries of one keyword list as a single string joined with " | ", using
    ''' the connection settings in iBSVariable.GLDLLVar. Example: children "Offen" and "Bezahlt"
    ''' give "Offen | Bezahlt", and a list without children gives "". Errors are shown in a message
    ''' box and also give "".
    ''' </summary>
    Public Function EloKeywordWerte(ue_Keyword As String) As String
        Dim objConnFactory As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim objConnection As EloixClient.IndexServer.IXConnection = Nothing
        Try
            Dim strKeywords As String = ""    ' // Alle Keywords der Dropdownliste

            ' //---------------------------------
            ' // DMS-Verbindung initialisieren
            ' //---------------------------------
            objConnFactory = New EloixClient.IndexServer.IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL, _
            "ELO-Privito", "1.0")
            objConnection = objConnFactory.Create(iBSVariable.GLDLLVar.ELO_Benutzer, iBSVariable.GLDLLVar.ELO_Passwort, "HOEHNEix", iBSVariable.GLDLLVar.ELO_RunAs)

            ' Only one keyword ID is requested, so element 0 of the returned array is the list for
            ' ue_Keyword.
            Dim objRet As Keyword = _
            objConnection.Ix.checkoutKeywords(New String() {ue_Keyword}, KeywordC.mbEdit, 0, LockC.NO)(0)

            ' //-----------------------------
            ' // Keywords
            ' //-----------------------------
            For Each objChildKeyword As Keyword In objRet.children
                ' The separator goes before every entry except the first, so there is no leading
                ' or trailing " | ".
                If strKeywords <> "" Then strKeywords = strKeywords & " | "
                strKeywords = strKeywords & objChildKeyword.text
            Next

            Return strKeywords

        Catch exError As Exception
            MessageBox.Show(exError.Message, "EloKeywordWerte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        Finally
            If objConnection IsNot Nothing Then
                objConnection.Logout()
                objConnection = Nothing
            End If
            If objConnFactory IsNot Nothing Then
                objConnFactory = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads the first value of index field ue_FeldNr of object ue_ObejctId into ue_Inhalt. True
    ''' means the object was read, not that a value was found: a field number beyond objKeys, or a
    ''' field without data, leaves ue_Inhalt as "".
    ''' </summary>
    Public Function EloHoleWertAusVerschlagwortung(ue_ObejctId As String, ue_FeldNr As Integer,
    ByRef ue_Inhalt As String) As Boolean
        Dim objConnFactory As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim objConnection As EloixClient.IndexServer.IXConnection = Nothing
        Dim strTemp As String = ""

        Try
            ' Cleared first, so a failed call never leaves the caller's previous value in place.
            ue_Inhalt = ""

            objConnFactory = New EloixClient.IndexServer.IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL, "ELO-telleRio", "1.0")
            objConnection = objConnFactory.Create(iBSVariable.GLDLLVar.ELO_Benutzer, iBSVariable.GLDLLVar.ELO_Passwort, "iBSix", iBSVariable.GLDLLVar.ELO_RunAs)

            Dim objRetEditInfo As EloixClient.IndexServer.EditInfo = objConnection.Ix.checkoutSord(ue_ObejctId,
            EloixClient.IndexServer.EditInfoC.mbSord, EloixClient.IndexServer.LockC.NO)
            Dim objRetSord As EloixClient.IndexServer.Sord = objRetEditInfo.sord

            ' This check guards only the upper bound. A negative field number fails on the index
            ' and ends in False.
            If objRetSord.objKeys.Length > ue_FeldNr Then
                If objRetSord.objKeys(ue_FeldNr).data.Length > 0 Then
                    ue_Inhalt = iBSStr(objRetSord.objKeys(ue_FeldNr).data(0))
                End If
            End If

            Return True

        Catch objException As Exception
            Dim objFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), objException, False, "")
            Return False
        Finally
            If objConnection IsNot Nothing Then
                objConnection.Logout()
                objConnection = Nothing
            End If
            If objConnFactory IsNot Nothing Then
                objConnFactory = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads the mask number of one archive object into ue_MaskId. It is preset to -1, so a failed
    ''' login or checkout leaves -1 together with False.
    ''' </summary>
    Public Function EloHoleMaskId(ue_ObejctId As String, ByRef ue_MaskId As Integer) As Boolean
        Dim objConnFactory As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim objConnection As EloixClient.IndexServer.IXConnection = Nothing
        Dim strTemp As String = ""

        Try
            ue_MaskId = -1

            objConnFactory = New EloixClient.IndexServer.IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL, _
            "ELO-telleRio", "1.0")
            objConnection = objConnFactory.Create(iBSVariable.GLDLLVar.ELO_Benutzer, iBSVariable.GLDLLVar.ELO_Passwort, "iBSix", iBSVariable.GLDLLVar.ELO_RunAs)

            Dim objRetEditInfo As EloixClient.IndexServer.EditInfo = objConnection.Ix.checkoutSord(ue_ObejctId, _
            EloixClient.IndexServer.EditInfoC.mbSord, EloixClient.IndexServer.LockC.NO)
            Dim objRetSord As EloixClient.IndexServer.Sord = objRetEditInfo.sord

            ue_MaskId = objRetSord.mask

            Return True

        Catch objException As Exception
            Dim objFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), objException, False, "")
            Return False
        Finally
            If objConnection IsNot Nothing Then
                objConnection.Logout()
                objConnection = Nothing
            End If
            If objConnFactory IsNot Nothing Then
                objConnFactory = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds a list of mask numbers and names as "number=name" entries separated by "¿". The
    ''' DMSELOix route is tried first. Only when it returns False is the shared ELO_Server object
    ''' used, opened on demand via EloOpen(False).
    ''' </summary>
    Public Function EloListeMasken(ByRef ue_MaskenListe As String) As Boolean
        Dim objDMSELOix As DMSELOix = Nothing
        Dim intMasken As Integer = 0
        Dim strMaskenname As String = ""
        Dim varRet As Integer = -1

        Try
            ue_MaskenListe = ""

            objDMSELOix = New DMSELOix()
            If objDMSELOix.EloiXListeMasken(ue_MaskenListe) Then Return True

            ' // ELO "aufmachen"?
            If iBSVariable.GLDLLVar.ELO_Server Is Nothing Then
                EloOpen(False)
            End If
            ' Checked again because EloOpen may leave the server object unset, in which case the
            ' result is False.
            If iBSVariable.GLDLLVar.ELO_Server Is Nothing Then Return False

            intMasken = 0
            ' Mask numbers 0 to 100 inclusive are probed, 101 reads in all. A number whose read
            ' does not return 1, or whose name is blank, is skipped without ending the loop.
            Do While intMasken <= 100
                varRet = CInt(iBSVariable.GLDLLVar.ELO_Server.ReadObjMask(intMasken))

                If varRet = 1 Then
                    strMaskenname = CStr(iBSVariable.GLDLLVar.ELO_Server.ObjMName)
                    If strMaskenname.Trim() <> "" Then
                        ' Example: found masks 0 "Rechnung" and 2 "Vertrag" give
                        ' "0=Rechnung¿2=Vertrag".
                        If ue_MaskenListe <> "" Then ue_MaskenListe = ue_MaskenListe & "¿"
                        ue_MaskenListe = ue_MaskenListe & intMasken.ToString() & "=" & strMaskenname
                    End If
                End If

                intMasken = intMasken + 1
            Loop

            Return True

        Catch objException As Exception
            ' Shows the result of the last ReadObjMask call before the exception message.
            MessageBox.Show(CStr(varRet))
            MessageBox.Show(objException.Message, "EloListeMasken", MessageBoxButtons.OK, _
            MessageBoxIcon.Error)
            Return False
        Finally
            If Not objDMSELOix Is Nothing Then objDMSELOix.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Returns the attribute names of mask ue_MaskId joined with "¿". DMSELOix is tried first, and
    ''' the shared ELO_Server object is used otherwise.
    ''' </summary>
    Public Function EloListeMaskenFelder(ue_MaskId As Integer) As String
        Dim objDMSELOix As DMSELOix = Nothing
        Dim strMaskenfelder As String = ""
        Dim intFelder As Integer = 0

        Try
            objDMSELOix = New DMSELOix()
            If objDMSELOix.EloiXListeMaskenFelder(ue_MaskId, strMaskenfelder) Then Return strMaskenfelder

            ' // ELO "aufmachen"?
            If iBSVariable.GLDLLVar.ELO_Server Is Nothing Then
                EloOpen(False)
            End If
            If iBSVariable.GLDLLVar.ELO_Server Is Nothing Then Return CStr(False)

            ' Field names are read only when the mask itself was read (return value 1). Otherwise
            ' strMaskenfelder is returned as it stands.
            If iBSVariable.GLDLLVar.ELO_Server.ReadObjMask(ue_MaskId) = 1 Then
                ' // Maskenfelder abchecken
                intFelder = 0
                ' All fifty positions 0 to 49 are appended, blank names included. A complete pass
                ' therefore yields 50 entries and 49 separators, with position n in the list being
                ' attribute n.
                Do While intFelder <= 49
                    If strMaskenfelder <> "" Then strMaskenfelder = strMaskenfelder & "¿"
                    strMaskenfelder = CStr(strMaskenfelder & iBSVariable.GLDLLVar.ELO_Server.GetObjAttribName(intFelder))

                    intFelder = intFelder + 1
                Loop
            End If

            Return strMaskenfelder

        Catch objException As Exception
            MessageBox.Show(objException.Message, "EloListeMaskenFelder", MessageBoxButtons.OK, _
            MessageBoxIcon.Error)
            Return ""
        Finally
            ' Disposed on every exit, including the early return after a successful DMSELOix call.
            If Not objDMSELOix Is Nothing Then objDMSELOix.Dispose()
        End Try
    End Function

End Module
