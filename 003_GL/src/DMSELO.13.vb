' Files accounting documents into the ELO index server, finds the debtor or creditor folder they
' belong under, and rewrites the index fields of documents already filed. EloPrivito_OrdnerSuchen
' maps an account number to a folder id and name, using either the Windows client's server object
' or an index-server search on the configured account field. ELOPrivito_Dokument2ELO runs the same
' search to choose the target folder, then uploads the document and any companion files.
' EloPrivito_VerschlagwortungAendernIX checks out an existing document and writes back only the
' fields whose values changed. Field values travel in structEloiBSFelder, where AttribValue00 to
' AttribValue14 map by position onto the first fifteen index keys of the mask. Each function opens
' its own index-server connection per call from the GLDLLVar settings.
Imports System.Data.SqlTypes
Imports System.Data.Odbc
Imports System.Linq
Imports EloixClient.IndexServer
Imports System.IO

Partial Public Module DMSELO


    ''' <summary>
    ''' Returns the folder id, or -1 when the folder is not found or an error occurs, and passes the
    ''' folder name back through ue_NAME1. When the client setting matches no case, the function
    ''' exits with the Int32 default of 0.
    ''' </summary>
    Public Function EloPrivito_OrdnerSuchen(ue_KTOA As String, ue_KTO As Int64, ByRef ue_NAME1 As String) As Int32

        ' Declared outside the Try so that the Finally block can log out a connection even when a
        ' later step throws.
        Dim ixcFac As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim ixc As EloixClient.IndexServer.IXConnection = Nothing

        Dim l_OrdnerName As String = ""
        Dim l_OrdnerID As Integer = -1
        Dim l_SammelOrdnerObjektId As Integer = 0

        Dim l_DLookup As Integer = -1

        Try
            ' Cleared first, so callers get an empty name on every failure path.
            ue_NAME1 = ""

            Select Case GLDLLVar.ELO_Client

                Case enumELOClient.Windows
                    ' Opens the server object lazily; if it is still Nothing afterwards, the
                    ' function returns 0 instead of -1.
                    If GLDLLVar.ELO_Server Is Nothing Then
                        EloOpen(False)
                    End If

                    If GLDLLVar.ELO_Server Is Nothing Then
                        Return 0
                    End If

                    ' Only the account kinds "D" and "K" are accepted, after trailing blanks are
                    ' trimmed. Each kind selects a top-level folder path that starts with the "¶"
                    ' separator.
                    Select Case ue_KTOA.TrimEnd
                        Case "D"
                            l_OrdnerName = "¶Debitoren"
                        Case "K"
                            l_OrdnerName = "¶Kreditoren"
                        Case Else
                            MessageBox.Show("Falsche Kontenart.")
                            Return -1
                    End Select

                    l_OrdnerID = GLDLLVar.ELO_Server.LookupIndex(l_OrdnerName)
                    If l_OrdnerID < 0 Then
                        ' Mid(…, 2) drops the leading separator, so the message shows a plain
                        ' folder name.
                        MessageBox.Show("Ordner " + Mid(l_OrdnerName, 2) + " nicht gefunden.")
                        Return -1
                    End If

                    ' CollectChildList returns the child ids joined by colons. For example,
                    ' "12:34:" splits into "12", "34" and "", and the empty entry is skipped
                    ' below.
                    Dim l_Kto As String = GLDLLVar.ELO_Server.CollectChildList(l_OrdnerID)
                    Dim l_kreditorenliste() As String = l_Kto.Split(":")

                    For i As Integer = 0 To l_kreditorenliste.Length - 1
                        If l_kreditorenliste(i) <> "" Then
                            GLDLLVar.ELO_Server.PrepareObject(iBSInt(l_kreditorenliste(i)), 0, 1)
                            ' Compares child attribute 1 with the account number's decimal text,
                            ' so an account of 4711 matches only the exact string "4711".
                            If GLDLLVar.ELO_Server.GetObjAttrib(1) = ue_KTO.ToString Then
                                ue_NAME1 = GLDLLVar.ELO_Server.ObjShort
                                ' Looks up the matching child again by its full path (parent path,
                                ' separator, short name) and returns that id instead of the id
                                ' from the child list.
                                Return GLDLLVar.ELO_Server.LookupIndex(l_OrdnerName + "¶" + ue_NAME1)
                            End If
                        End If
                    Next

                    Return -1

                Case enumELOClient.Java
#Disable Warning BC42105 ' Funktion stellt keinen Wert für alle Codepfade zur Verfügung
                    ' The Java and Ohne settings leave the Select and fall through to the
                    ' index-server search below.
                    Exit Select
#Enable Warning BC42105 ' Funktion stellt keinen Wert für alle Codepfade zur Verfügung
                Case enumELOClient.Ohne
#Disable Warning BC42105 ' Funktion stellt keinen Wert für alle Codepfade zur Verfügung
                    Exit Select
#Enable Warning BC42105 ' Funktion stellt keinen Wert für alle Codepfade zur Verfügung
#Disable Warning BC42353 ' Die Funktion 'EloPrivito_OrdnerSuchen' scheint keinen Wert für alle Codepfade zurückzugeben. Haben Sie "Return <Wert>" vergessen?
                Case Else
#Enable Warning BC42353 ' Die Funktion 'EloPrivito_OrdnerSuchen' scheint keinen Wert für alle Codepfade zurückzugeben. Haben Sie "Return <Wert>" vergessen?
                    Exit Function

            End Select

            ' From here on, the search runs for the Java and Ohne settings only, because the
            ' Windows branch always returns before reaching it.
            ixcFac = New EloixClient.IndexServer.IXConnFactory(GLDLLVar.ELO_IndexserverURL, "ELO-Privito", "1.0")

            ixc = ixcFac.Create(GLDLLVar.ELO_Benutzer, GLDLLVar.ELO_Passwort, "HOEHNEix", GLDLLVar.ELO_RunAs)

            Dim ixEloFindInfo As New EloixClient.IndexServer.FindInfo
            ixEloFindInfo.findByIndex = New EloixClient.IndexServer.FindByIndex
            ixEloFindInfo.findByIndex.maskId = "Ordner"
            Dim l_ExtentsionArray(0) As ObjKey
            l_ExtentsionArray(0) = New ObjKey
            l_ExtentsionArray(0).name = GLDLLVar.ELO_Privito_Feld_DKSuche
            l_ExtentsionArray(0).data = {ue_KTO.ToString}
            ixEloFindInfo.findByIndex.objKeys = l_ExtentsionArray

            Dim l_sordzMin As SordZ = EloixClient.IndexServer.SordC.mbMin
            ' Asks for up to 10 hits with minimal sord data, but the result is accepted only when
            ' exactly one folder matches. Zero hits or duplicate hits both give -1.
            Dim l_eloFindresult As EloixClient.IndexServer.FindResult = CType(ixc.Ix, EloixClient.IndexServer.IXServicePortIFAuth).findFirstSords(ixEloFindInfo,
                                                                                                                                                 10,
                                                                                                                                                 l_sordzMin)

            If l_eloFindresult.sords.Length = 1 Then
                ue_NAME1 = l_eloFindresult.sords(0).name
                Return l_eloFindresult.sords(0).id
            Else
                Return -1
            End If

        Catch ex As Exception
            ' On any exception, two message boxes are shown and -1 is returned.
            MessageBox.Show(l_DLookup)
            MessageBox.Show(ex.Message, "EloOrdnerAnlegen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        Finally
            ' The connection is logged out on every exit path, including the early returns inside
            ' the Try.
            If ixc IsNot Nothing Then
                ixc.Logout()
                ixc = Nothing
            End If
            If ixcFac IsNot Nothing Then
                ixcFac = Nothing
            End If

        End Try

    End Function

    ''' <summary>
    ''' Returns True when nothing applies or the update succeeds, and False for an unknown table, a
    ''' missing item id or an exception.
    ''' </summary>
    Public Function EloPrivito_VerschlagwortungAendernIX(ByVal ue_Tabelle As String,
                                                        ByVal ue_drFITabelle As DataRow) As Boolean

        Dim ixcFac As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim ixc As EloixClient.IndexServer.IXConnection = Nothing

        Dim l_OdbcCnn As OdbcConnection = Nothing
        Dim l_OdbcCmd As OdbcCommand = Nothing
        Dim l_BelegNummer As Integer = 0
        Dim l_EloiBSFelder As New structEloiBSFelder
        Dim l_ObjectChanged As Boolean = False
        Dim l_BelegArt As String
        Dim l_StammDaten As String
        Dim l_ItemID As String
        Dim l_Wert As String = ""

        Try
            ' Acts only for one customer and only when an index-server URL is configured. In all
            ' other cases it reports success without touching the archive.
            If GLDLLVar.KundenKuerzel <> "EDV-PRIVITO" Then
                Return True
            End If

            If GLDLLVar.ELO_IndexserverURL = "" Then
                Return True
            End If

            Select Case ue_Tabelle
                Case "FIBUCH"
                    ' The archived document number is the text after the first four characters of
                    ' the column, converted with iBSInt. For example, "ABCD1234" becomes 1234. A
                    ' value of zero or less ends the method with True at the check below.
                    l_BelegNummer = iBSInt(Mid(iBSStr(ue_drFITabelle("TEXT2")), 5))
                Case "FIRECHBU"
                    l_BelegNummer = iBSInt(Mid(iBSStr(ue_drFITabelle("IDENT_ARCHIV")), 5))
                Case Else
                    MessageBox.Show("Fehlerhafter Übergabesatz.",
                                    "EloPrivito_VerschlagwortungAendernIX",
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
            End Select

            If l_BelegNummer <= 0 Then
                Return True
            End If

            l_OdbcCnn = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
            l_OdbcCnn.Open()

            l_OdbcCmd = New OdbcCommand
            l_OdbcCmd.Connection = l_OdbcCnn
            ' Reads the DATEN entry of the company's stamm row, keyed by the company from the
            ' passed row. GetItemID then uses that value together with the row's BELKR to pick the
            ' field mapping.
            l_OdbcCmd.CommandText = "SELECT DATEN FROM FISTAMM" &
                                    " WHERE FIRMA = ? " &
                                    "  AND IDENT = 'BELKR_SE' " &
                                    "  AND SO_NR = '#' " &
                                    "  AND BENUTZER = '*'"
            l_OdbcCmd.CommandType = CommandType.Text
            l_OdbcCmd.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(ue_drFITabelle("FIRMA"))

            l_BelegArt = iBSStr(l_OdbcCmd.ExecuteScalar)

            l_ItemID = GetItemID(l_BelegArt, iBSStr(ue_drFITabelle("BELKR")).TrimEnd)
            If l_ItemID.Trim = "" Then
                Return False
            End If

            ' A False from EloLadeEloiBSFelder counts as "nothing to update", not as an error.
            If EloLadeEloiBSFelder(l_ItemID,
                                   ue_Tabelle,
                                   ue_drFITabelle,
                                   l_EloiBSFelder) = False Then
                Return True
            End If

            ixcFac = New EloixClient.IndexServer.IXConnFactory(GLDLLVar.ELO_IndexserverURL,
                                               "ELO-Valnolio",
                                               "1.0")

            ixc = ixcFac.Create(GLDLLVar.ELO_Benutzer,
                                GLDLLVar.ELO_Passwort,
                                "HOEHNEix",
                                GLDLLVar.ELO_RunAs)

            ' The document number is passed as the object id string. Checking out with LockC.NO
            ' leaves no lock on the document.
            Dim elosord As Sord

            ' Dokument auschecken
            Dim einfo1 As EditInfo = CType(ixc.Ix, IXServicePortIFAuth).checkoutSord(CStr(l_BelegNummer),
                                                                                     EditInfoC.mbSord,
                                                                                     LockC.NO)
            elosord = einfo1.sord

            ' A document that carries a different mask is not changed. The user is warned, and the
            ' method still returns True.
            If elosord.mask <> l_EloiBSFelder.MaskId Then
                MessageBox.Show("Falsche ELO-Verschlagwortungsmaske.",
                                "EloPrivito_VerschlagwortungAendernIX",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return True
            End If

            ' Handles at most fifteen keys and stops early when the sord has fewer index keys than
            ' that.
            For l_Doc_Index As Integer = 0 To 14

                If l_Doc_Index >= elosord.objKeys.Length Then
                    Exit For
                End If

                Select Case l_Doc_Index

                    Case 0
                        l_Wert = l_EloiBSFelder.AttribValue00
                    Case 1
                        l_Wert = l_EloiBSFelder.AttribValue01
                    Case 2
                        l_Wert = l_EloiBSFelder.AttribValue02
                    Case 3
                        ' The amount is formatted with two decimals in the current culture, and
                        ' then every period is removed. For example, under a German culture,
                        ' 1234.5 becomes "1.234,50" and then "1234,50".
                        l_Wert = iBSDbl(l_EloiBSFelder.AttribValue03).ToString("N2").Replace(".", "")
                    Case 4
                        l_Wert = l_EloiBSFelder.AttribValue04
                    Case 5
                        l_Wert = l_EloiBSFelder.AttribValue05
                    Case 6
                        l_Wert = l_EloiBSFelder.AttribValue06
                    Case 7
                        l_Wert = l_EloiBSFelder.AttribValue07
                    Case 8
                        l_Wert = l_EloiBSFelder.AttribValue08
                    Case 9
                        l_Wert = l_EloiBSFelder.AttribValue09
                    Case 10
                        l_Wert = l_EloiBSFelder.AttribValue10
                    Case 11
                        l_Wert = l_EloiBSFelder.AttribValue11
                    Case 12
                        l_Wert = l_EloiBSFelder.AttribValue12
                    Case 13
                        l_Wert = l_EloiBSFelder.AttribValue13
                    Case 14
                        l_Wert = l_EloiBSFelder.AttribValue14

                End Select

                ' A key is rewritten only when its value differs. An empty key stays untouched
                ' when the new value is empty. For a filled key, only the first stored value is
                ' compared, and on any difference the key is replaced by a single value.
                If elosord.objKeys(l_Doc_Index).data.Length = 0 Then
                    If iBSStr(l_Wert) = "" Then
                        ' nothing changed
                    Else
                        l_ObjectChanged = True
                        elosord.objKeys(l_Doc_Index).data = {iBSStr(l_Wert)}
                    End If
                Else
                    If elosord.objKeys(l_Doc_Index).data.Length >= 1 Then
                        If iBSStr(elosord.objKeys(l_Doc_Index).data(0)) = iBSStr(l_Wert) Then
                            ' nothing changed
                        Else
                            l_ObjectChanged = True
                            elosord.objKeys(l_Doc_Index).data = {iBSStr(l_Wert)}
                        End If
                    End If
                End If
            Next

            ' The sord is checked in only when at least one key changed, so an unchanged document
            ' costs no write.
            If l_ObjectChanged Then
                CType(ixc.Ix, IXServicePortIFAuth).checkinSord(elosord,
                                                                   SordC.mbAll,
                                                                   LockC.NO)
            End If

            Return True

        Catch ex As Exception
            ' Any failure is handed to Fehlermeldung and reported to the caller as False.
            Dim st As New Diagnostics.StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Return False
        Finally
            ' Releases the ODBC command and connection on every exit path.
            If (Not (l_OdbcCmd Is Nothing)) Then
                l_OdbcCmd.Dispose()
            End If
            If (Not (l_OdbcCnn Is Nothing)) Then
                If (Not l_OdbcCnn.State) <> ConnectionState.Closed Then
                    l_OdbcCnn.Close()
                End If
                l_OdbcCnn.Dispose()
            End If
        End Try

    End Function


    ''' <summary>
    ''' Returns True on success or when nothing needs filing. On success, ue_ObjectId receives the
    ''' new object id. Returns False when the file cannot be found or the upload fails.
    ''' </summary>
    Public Function ELOPrivito_Dokument2ELO(ue_EloiBSFelder As structEloiBSFelder,
                                           ByRef ue_ObjectId As Int32,
                                           ue_DokumentenPfad As String,
                                           Optional ue_KTOA As String = "") As Boolean

        Dim ixcFac As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim ixc As EloixClient.IndexServer.IXConnection = Nothing
        Dim l_OrdnerID As Integer = 0
        Dim l_ObjektName As String = ""
        Dim l_SammelOrdnerObjektId As Integer = 0
        Dim l_ObjektNameArt As String = ""
        Dim l_Wert As String = ""

        Try
            If GLDLLVar.KundenKuerzel <> "EDV-PRIVITO" Then
                Return True
            End If

            ' A blank path counts as "no document" and is treated as success.
            If ue_DokumentenPfad.Trim = "" Then
                Return True
            End If

            ' When the file is missing, its copy in the InELO subfolder is used instead. For
            ' example, C:\Scan\R1.pdf falls back to C:\Scan\InELO\R1.pdf. That subfolder is where
            ' companion files are moved after they are filed.
            If My.Computer.FileSystem.FileExists(ue_DokumentenPfad) = False Then

                Dim l_InEloDoc As String = System.IO.Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO\" & System.IO.Path.GetFileName(ue_DokumentenPfad)

                If My.Computer.FileSystem.FileExists(l_InEloDoc) = True Then
                    ue_DokumentenPfad = l_InEloDoc
                Else
                    MessageBox.Show("Kann Dokument nicht finden [" + ue_DokumentenPfad + "].",
                                "ELOPrivito_Dokument2ELO",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

            End If

            ixcFac = New EloixClient.IndexServer.IXConnFactory(GLDLLVar.ELO_IndexserverURL,
                                    "ELO-Privito",
                                    "1.0")

            ixc = ixcFac.Create(GLDLLVar.ELO_Benutzer,
                                GLDLLVar.ELO_Passwort,
                                "HOEHNEix",
                                GLDLLVar.ELO_RunAs)

            Dim ixEloFindInfo As New EloixClient.IndexServer.FindInfo
            ixEloFindInfo.findByIndex = New EloixClient.IndexServer.FindByIndex
            ixEloFindInfo.findByIndex.maskId = "Ordner"
            Dim l_ExtentsionArray(0) As ObjKey
            l_ExtentsionArray(0) = New ObjKey
            l_ExtentsionArray(0).name = GLDLLVar.ELO_Privito_Feld_DKSuche
            l_ExtentsionArray(0).data = {ue_EloiBSFelder.KTO.ToString}
            ixEloFindInfo.findByIndex.objKeys = l_ExtentsionArray

            Dim l_sordzMin As SordZ = EloixClient.IndexServer.SordC.mbMin
            Dim l_eloFindresult As EloixClient.IndexServer.FindResult = CType(ixc.Ix, EloixClient.IndexServer.IXServicePortIFAuth).findFirstSords(ixEloFindInfo,
                                                                                                                                                 10,
                                                                                                                                                 l_sordzMin)

            ' Target folder: when exactly one account folder matches, the document goes into its
            ' "Rechnungen" child. If that child is missing, or the account search returns no hit
            ' or several hits, the configured collection folder is used.
            If l_eloFindresult.sords.Length = 1 Then

                l_SammelOrdnerObjektId = l_eloFindresult.sords(0).id
                ' Keeps the account folder id and name separately, because the companion files
                ' later need the "Regieberichte" child of this folder and its name as an index
                ' value.
                l_OrdnerID = l_SammelOrdnerObjektId
                l_ObjektName = l_eloFindresult.sords(0).name

                ixEloFindInfo = New EloixClient.IndexServer.FindInfo
                ixEloFindInfo.findChildren = New FindChildren
                ixEloFindInfo.findChildren.parentId = l_SammelOrdnerObjektId.ToString
                ixEloFindInfo.findByIndex = New FindByIndex
                ixEloFindInfo.findByIndex.name = "Rechnungen"

                l_eloFindresult = CType(ixc.Ix, EloixClient.IndexServer.IXServicePortIFAuth).findFirstSords(ixEloFindInfo,
                                                                                                            2,
                                                                                                            l_sordzMin)
                If l_eloFindresult.sords.Length = 1 Then
                    l_SammelOrdnerObjektId = l_eloFindresult.sords(0).id
                Else
                    l_SammelOrdnerObjektId = GLDLLVar.ELO_Privito_SAMMEL_Ordner_Id
                End If
            Else
                l_SammelOrdnerObjektId = GLDLLVar.ELO_Privito_SAMMEL_Ordner_Id
            End If


            ' Sord und Dokument erzeugen
            Dim einfo1 As EditInfo = CType(ixc.Ix, IXServicePortIFAuth).createDoc(CStr(l_SammelOrdnerObjektId),
                                                                                  CStr(ue_EloiBSFelder.MaskId),
                                                                                  Nothing,
                                                                                  EditInfoC.mbSordDocAtt)
            Dim s As Sord = einfo1.sord

            ' Name und Leistungsdatum aus aktueller Tabelle
            s.name = Path.GetFileNameWithoutExtension(ue_DokumentenPfad)
            ' The date is stored as an eight-digit year-month-day string.
            s.XDateIso = ue_EloiBSFelder.ObjXDate.ToString("yyyyMMdd")

            ' Index-Felder
            For l_Doc_Index As Integer = 0 To 14

                If l_Doc_Index >= s.objKeys.Length Then
                    Exit For
                End If

                Select Case l_Doc_Index

                    Case 0
                        l_Wert = ue_EloiBSFelder.AttribValue00
                    Case 1
                        l_Wert = ue_EloiBSFelder.AttribValue01
                    Case 2
                        l_Wert = ue_EloiBSFelder.AttribValue02
                    Case 3
                        l_Wert = iBSDbl(ue_EloiBSFelder.AttribValue03).ToString("N2").Replace(".", "")
                    Case 4
                        l_Wert = ue_EloiBSFelder.AttribValue04
                    Case 5
                        l_Wert = ue_EloiBSFelder.AttribValue05
                    Case 6
                        l_Wert = ue_EloiBSFelder.AttribValue06
                    Case 7
                        l_Wert = ue_EloiBSFelder.AttribValue07
                    Case 8
                        l_Wert = ue_EloiBSFelder.AttribValue08
                    Case 9
                        l_Wert = ue_EloiBSFelder.AttribValue09
                    Case 10
                        l_Wert = ue_EloiBSFelder.AttribValue10
                    Case 11
                        l_Wert = ue_EloiBSFelder.AttribValue11
                    Case 12
                        l_Wert = ue_EloiBSFelder.AttribValue12
                    Case 13
                        l_Wert = ue_EloiBSFelder.AttribValue13
                    Case 14
                        l_Wert = ue_EloiBSFelder.AttribValue14

                End Select

                ' Empty values leave the mask's default key value in place, so no key is ever set
                ' to an empty value here.
                If l_Wert = "" Then
                Else
                    s.objKeys(l_Doc_Index).data = {l_Wert}
                End If

            Next

            ' Dokumentpfad zuordnen
            Dim doc As Document = New EloixClient.IndexServer.Document
            ' Upload order: the document gets one version that carries the new sord's path and
            ' encryption set plus the file extension. checkinDocBegin supplies the upload URL, the
            ' upload has to happen after that, and checkinDocEnd then stores the sord and returns
            ' the object id.
            doc.docs = {New DocVersion}
            doc.docs(0).pathId = s.path

            ' checkin vorbereiten
            doc.docs(0).encryptionSet = s.details.encryptionSet

            ' Dateiendung abfragen
            doc.docs(0).ext = ixc.GetFileExt(ue_DokumentenPfad)

            ' checkin beginnen
            doc = CType(ixc.Ix, IXServicePortIFAuth).checkinDocBegin(doc)

            ' file upload
            doc.docs(0).uploadResult = ixc.Upload(doc.docs(0).url,
                                                  ue_DokumentenPfad)

            ' checkin beenden
            doc = CType(ixc.Ix, IXServicePortIFAuth).checkinDocEnd(s,
                                                                    SordC.mbAll,
                                                                    doc,
                                                                    LockC.NO)


            ' Only an object id greater than zero counts as a successful filing. Otherwise the
            ' method returns False and files no companion documents.
            ue_ObjectId = CInt(doc.objId)

            If ue_ObjectId > 0 Then

                ' Posteingangsnotiz Datum / Uhrzeit angeben
                If ue_EloiBSFelder.MitPN = True Then
                    Dim l_note As Note = CType(ixc.Ix, IXServicePortIFAuth).createNote2(CStr(ue_ObjectId), 3, "")
                    ' The note text has the form "Gebucht - <user> - dd.MM.yyyy", built from the
                    ' posting user and date passed in.
                    l_note.desc = "Gebucht" + " - " + ue_EloiBSFelder.PN_BenutzerName + " - " + ue_EloiBSFelder.PN_Datum.ToString("dd.MM.yyyy")
                    CType(ixc.Ix, IXServicePortIFAuth).checkinNotes(CStr(ue_ObjectId),
                                                                        {l_note},
                                                                        NoteC.mbAll,
                                                                        LockC.NO)
                End If

                ' The workflow starts only for documents that landed in the collection folder. If
                ' it fails to start, the failure is written to the log book and does not fail the
                ' filing.
                If l_SammelOrdnerObjektId = GLDLLVar.ELO_Privito_SAMMEL_Ordner_Id Then
                    ' Fall 1 / 2 / 3
                    'Posteingangsdokument in Workflow übergeben
                    Try
                        CType(ixc.Ix, IXServicePortIFAuth).startWorkFlow("OffeneAblage",
                                                                        "OffeneAblage für Dokument " + ue_ObjectId.ToString,
                                                                        ue_ObjectId.ToString)
                    Catch ex As Exception
                        VerwalteADLOGBUCH.SchreibeADLOGBUCH("DMSELO", "WORKFLOW", "Kann Workflow 'OffeneAblage' nicht starten. [" & ex.Message & "]", "")
                    End Try

                End If

                ' ######## Ablage der Zusatzdokumente falls vorhanden
                Try

                    ' Companion files are the files in the same folder whose names start with the
                    ' main file's name plus a hyphen. For example, R1.pdf collects R1-1.pdf and
                    ' R1-Anlage.jpg. Each companion file is created with the configured mask,
                    ' uploaded, moved into InELO, and linked as a pair to the main document.
                    For Each l_Zusatzdokumente As String In My.Computer.FileSystem.GetFiles(System.IO.Path.GetDirectoryName(ue_DokumentenPfad),
                                                                                               FileIO.SearchOption.SearchTopLevelOnly,
                                                                                               System.IO.Path.GetFileNameWithoutExtension(ue_DokumentenPfad) + "-" & "*.*")

                        ' Companions of documents in the collection folder also go there. For all
                        ' other documents, the "Regieberichte" child of the account folder is
                        ' looked up. The lookup falls back to the collection folder, and later
                        ' iterations then skip it.
                        If l_SammelOrdnerObjektId = GLDLLVar.ELO_Privito_SAMMEL_Ordner_Id Then
                            ' nothing
                        Else
                            ixEloFindInfo = New EloixClient.IndexServer.FindInfo
                            ixEloFindInfo.findChildren = New FindChildren
                            ixEloFindInfo.findChildren.parentId = l_OrdnerID.ToString
                            ixEloFindInfo.findByIndex = New FindByIndex
                            ixEloFindInfo.findByIndex.name = "Regieberichte"

                            l_eloFindresult = CType(ixc.Ix, EloixClient.IndexServer.IXServicePortIFAuth).findFirstSords(ixEloFindInfo,
                                                                                                                        2,
                                                                                                                        l_sordzMin)
                            If l_eloFindresult.sords.Length = 1 Then
                                l_SammelOrdnerObjektId = l_eloFindresult.sords(0).id
                            Else
                                l_SammelOrdnerObjektId = GLDLLVar.ELO_Privito_SAMMEL_Ordner_Id
                            End If

                        End If

                        ' Sord und Dokument erzeugen
                        einfo1 = CType(ixc.Ix, IXServicePortIFAuth).createDoc(CStr(l_SammelOrdnerObjektId),
                                                                              GLDLLVar.ELO_Privito_SW_Mask_Id,
                                                                              Nothing,
                                                                              EditInfoC.mbSordDocAtt)
                        s = einfo1.sord

                        ' Name und Leistungsdatum aus aktueller Tabelle
                        s.name = Path.GetFileNameWithoutExtension(l_Zusatzdokumente)
                        s.XDateIso = ue_EloiBSFelder.ObjXDate.ToString("yyyyMMdd")

                        ' Index-Felder Lieferant/Auftraggeber
                        l_ObjektNameArt = l_ObjektName
                        ' Index key 0 receives the account folder name, which is empty when no
                        ' single account folder was found. Key 2 receives the account kind. This
                        ' requires the configured mask to have at least three keys.
                        s.objKeys(0).data = {l_ObjektNameArt}

                        l_ObjektNameArt = ue_KTOA
                        s.objKeys(2).data = {l_ObjektNameArt}

                        ' Dokumentpfad zuordnen
                        doc = New EloixClient.IndexServer.Document
                        doc.docs = {New DocVersion}
                        doc.docs(0).pathId = s.path

                        ' checkin vorbereiten
                        doc.docs(0).encryptionSet = s.details.encryptionSet

                        ' Dateiendung abfragen
                        doc.docs(0).ext = ixc.GetFileExt(l_Zusatzdokumente)

                        ' checkin beginnen
                        doc = CType(ixc.Ix, IXServicePortIFAuth).checkinDocBegin(doc)

                        ' file upload
                        doc.docs(0).uploadResult = ixc.Upload(doc.docs(0).url,
                                                              l_Zusatzdokumente)

                        ' checkin beenden
                        doc = CType(ixc.Ix, IXServicePortIFAuth).checkinDocEnd(s,
                                                                                SordC.mbAll,
                                                                                doc,
                                                                                LockC.NO)

                        Try
                            ' Files that already sit in InELO are not moved. Otherwise the file is
                            ' moved into InELO, overwriting any copy there, and a failed move is
                            ' ignored.
                            If InStr(l_Zusatzdokumente, "\InELO\") = 0 Then

                                If My.Computer.FileSystem.DirectoryExists(System.IO.Path.GetDirectoryName(ue_DokumentenPfad) + "\InELO") = False Then
                                    My.Computer.FileSystem.CreateDirectory(System.IO.Path.GetDirectoryName(ue_DokumentenPfad) + "\InELO")
                                End If

                                My.Computer.FileSystem.MoveFile(l_Zusatzdokumente,
                                                                System.IO.Path.GetDirectoryName(ue_DokumentenPfad) + "\InELO\" + System.IO.Path.GetFileName(l_Zusatzdokumente),
                                                                True)
                            End If
                        Catch ex As Exception

                        End Try

                        ' Ordner Hauptdokument mit Unterdokument verlinken
                        CType(ixc.Ix, IXServicePortIFAuth).linkSords(CStr(ue_ObjectId),
                                                                     {doc.objId},
                                                                     LinkSordC.PAIR)

                    Next

                Catch ex As Exception
                    ' An error with a companion file stops the remaining companions and shows a
                    ' warning. The main document stays filed, and the method still returns True.
                    MessageBox.Show("Fehler beim Ablegen des Zusatzdokuments [" + ex.Message,
                                    "ELOPrivito_Dokument2ELO",
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Any failure in the main filing is handed to Fehlermeldung and returned as False.
            Dim st As New Diagnostics.StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Return False
        Finally
            ' Logs out on every exit path, whether the method succeeds, returns early or throws.
            If ixc IsNot Nothing Then
                ixc.Logout()
                ixc = Nothing
            End If

            If ixcFac IsNot Nothing Then
                ixcFac = Nothing
            End If
        End Try

    End Function

End Module
