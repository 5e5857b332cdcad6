' Creates a debtor ("D") or creditor ("K") account folder in the ELO archive, fills it with a
' fixed set of subfolders, and adds the account name to the keyword list "NUMMER"; a second
' function finds that folder and opens it. GLDLLVar.ELO_Client picks one of two creation paths.
' One uses the Index Server API over a new connection that is logged out at the end. The other
' uses the shared GLDLLVar.ELO_Server client object, which is opened on demand and kept open. Both
' paths report problems by message box and a False result rather than by throwing.
Imports GL.Utility
Imports EloixClient
Imports System.DirectoryServices.AccountManagement
Imports System.Web
Imports GL.iBSVariable

Partial Public Module DMSELO


    ''' <summary>
    ''' Returns True once the account folder and its subfolders have been created. ue_KTOA picks the
    ''' folder set: "D" adds Leistungsscheine, Regieberichte and Installationsprotokolle, and "K"
    ''' adds Lieferscheine. ue_KTO is stored as an index value, and ue_NAME1 becomes the folder name
    ''' and the new keyword. ue_OrdnerID receives the new folder's object id, but only on the Index
    ''' Server path.
    ''' </summary>
    Public Function EloPrivito_OrdnerAnlegen(ByVal ue_KTOA As String, ByVal ue_KTO As Long, ByVal ue_NAME1 As String, Optional ByRef ue_OrdnerID As String = "") As Boolean

        ' Declared outside the Try so the Finally block can log out any connection that was
        ' opened, even when an exception stops creation partway through.
        Dim eloConnFactory As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim eloConn As EloixClient.IndexServer.IXConnection = Nothing

        Dim strKO As String = ""
        ' Holds the return code of the last UpdateObject call on the Windows path; it stays -1 on
        ' the Index Server path and is shown first by the outer Catch.
        Dim objRetcode As Integer = -1
        ' Object id of the debtor or creditor root folder under which the account folder is
        ' created on the Index Server path.
        Dim intOID As Integer = 0
        Try

            ' "Ohne" and "Java" share the Index Server path, and "Windows" uses the client object.
            ' For any other value neither branch runs and True is still returned.
            Select Case GLDLLVar.ELO_Client
                Case enumELOClient.Ohne, enumELOClient.Java
                    ' TrimEnd lets a padded account type such as "D " still match; leading blanks
                    ' or lower case fall to Case Else and abort before any connection is opened.
                    Select Case ue_KTOA.TrimEnd
                        Case "D"
                            intOID = GLDLLVar.ELO_Privito_DEB_Ordner_Id
                        Case "K"
                            intOID = GLDLLVar.ELO_Privito_KRED_Ordner_Id
                        Case Else
                            MessageBox.Show("Falsche Kontenart.")
                            EloPrivito_OrdnerAnlegen = False
                            Exit Function
                    End Select

                    eloConnFactory = New EloixClient.IndexServer.IXConnFactory(GLDLLVar.ELO_IndexserverURL, "ELO-Privito", "1.0")
                    ' The connection is created only after the account type has been validated, so
                    ' an invalid type never needs a logout.
                    eloConn = eloConnFactory.Create(GLDLLVar.ELO_Benutzer, GLDLLVar.ELO_Passwort, "HOEHNEix", GLDLLVar.ELO_RunAs)

                    Dim editInfo As EloixClient.IndexServer.EditInfo
                    Dim sord As EloixClient.IndexServer.Sord

                    ' createSord prepares a new entry under the given parent id using mask "1";
                    ' nothing is stored until checkinSord.
                    editInfo = eloConn.Ix.createSord(intOID.ToString, "1", EloixClient.IndexServer.EditInfoC.mbSord)
                    sord = editInfo.sord
                    sord.name = ue_NAME1
                    ' The account number goes into the index field at position 1 of the mask as a
                    ' single-value array.
                    sord.objKeys(1).data = New String() {ue_KTO.ToString}
                    ' checkinSord returns the object id of the stored folder, and that id becomes
                    ' the parent of every subfolder created below.
                    Dim objID As Integer = eloConn.Ix.checkinSord(sord, EloixClient.IndexServer.SordC.mbAll, EloixClient.IndexServer.LockC.NO)
                    ' The Integer id is converted implicitly to the string ByRef parameter, so
                    ' 4711 becomes "4711".
                    ue_OrdnerID = objID

                    ' Each subfolder repeats the same create, name and check-in steps under objID.
                    ' A failure here throws to the outer Catch, and folders already checked in
                    ' stay in the archive.
                    editInfo = eloConn.Ix.createSord(objID.ToString, "1", EloixClient.IndexServer.EditInfoC.mbSord)
                    sord = editInfo.sord
                    sord.name = "Angebote"
                    eloConn.Ix.checkinSord(sord, EloixClient.IndexServer.SordC.mbAll, EloixClient.IndexServer.LockC.NO)

                    editInfo = eloConn.Ix.createSord(objID.ToString, "1", EloixClient.IndexServer.EditInfoC.mbSord)
                    sord = editInfo.sord
                    sord.name = "Aufträge"
                    eloConn.Ix.checkinSord(sord, EloixClient.IndexServer.SordC.mbAll, EloixClient.IndexServer.LockC.NO)

                    editInfo = eloConn.Ix.createSord(objID.ToString, "1", EloixClient.IndexServer.EditInfoC.mbSord)
                    sord = editInfo.sord
                    sord.name = "Rechnungen"
                    eloConn.Ix.checkinSord(sord, EloixClient.IndexServer.SordC.mbAll, EloixClient.IndexServer.LockC.NO)

                    editInfo = eloConn.Ix.createSord(objID.ToString, "1", EloixClient.IndexServer.EditInfoC.mbSord)
                    sord = editInfo.sord
                    sord.name = "Verträge"
                    eloConn.Ix.checkinSord(sord, EloixClient.IndexServer.SordC.mbAll, EloixClient.IndexServer.LockC.NO)

                    ' The account type was validated above, so only "D" or "K" can reach this
                    ' Select.
                    Select Case ue_KTOA.TrimEnd
                        Case "D"
                            editInfo = eloConn.Ix.createSord(objID.ToString, "1", EloixClient.IndexServer.EditInfoC.mbSord)
                            sord = editInfo.sord
                            sord.name = "Leistungsscheine"
                            eloConn.Ix.checkinSord(sord, EloixClient.IndexServer.SordC.mbAll, EloixClient.IndexServer.LockC.NO)

                            editInfo = eloConn.Ix.createSord(objID.ToString, "1", EloixClient.IndexServer.EditInfoC.mbSord)
                            sord = editInfo.sord
                            sord.name = "Regieberichte"
                            eloConn.Ix.checkinSord(sord, EloixClient.IndexServer.SordC.mbAll, EloixClient.IndexServer.LockC.NO)

                            editInfo = eloConn.Ix.createSord(objID.ToString, "1", EloixClient.IndexServer.EditInfoC.mbSord)
                            sord = editInfo.sord
                            sord.name = "Installationsprotokolle"
                            eloConn.Ix.checkinSord(sord, EloixClient.IndexServer.SordC.mbAll, EloixClient.IndexServer.LockC.NO)

                        Case "K"
                            editInfo = eloConn.Ix.createSord(objID.ToString, "1", EloixClient.IndexServer.EditInfoC.mbSord)
                            sord = editInfo.sord
                            sord.name = "Lieferscheine"
                            eloConn.Ix.checkinSord(sord, EloixClient.IndexServer.SordC.mbAll, EloixClient.IndexServer.LockC.NO)

                    End Select

                    editInfo = eloConn.Ix.createSord(objID.ToString, "1", EloixClient.IndexServer.EditInfoC.mbSord)
                    sord = editInfo.sord
                    sord.name = "Schriftwechsel"
                    eloConn.Ix.checkinSord(sord, EloixClient.IndexServer.SordC.mbAll, EloixClient.IndexServer.LockC.NO)

                    Try
                        ' Checks out the keyword list "NUMMER" with its children, locking it only
                        ' if it is free; the index (0) takes the first returned keyword.
                        Dim mykey As EloixClient.IndexServer.Keyword = eloConn.Ix.checkoutKeywords(New String() {"NUMMER"}, EloixClient.IndexServer.KeywordC.mbEdit, 0, EloixClient.IndexServer.LockC.IF_FREE)(0)
                        Dim myitem As New EloixClient.IndexServer.Keyword
                        With myitem
                            .text = ue_NAME1
                            .enabled = True
                        End With
                        ' The existing children are copied into a list so the new entry can be
                        ' inserted at position 0, making the account name the first entry.
                        Dim mychilds As New List(Of EloixClient.IndexServer.Keyword)(mykey.children)
                        mychilds.Insert(0, myitem)
                        mykey.children = mychilds.ToArray()
                        ' Writes the extended list back. Because this sits in its own Try, a
                        ' keyword failure only shows a warning, and the function still returns
                        ' True with the folders created.
                        eloConn.Ix.checkinKeywords(New EloixClient.IndexServer.Keyword() {mykey}, EloixClient.IndexServer.LockC.YES)

                    Catch ex As Exception
                        MessageBox.Show("Keyword NUMMER kann nicht angelegt werden [" & ex.Message & "]", "EloOrdnerAnlegen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try

                Case enumELOClient.Windows

                    ' The shared client object is opened lazily. If opening fails it stays
                    ' Nothing, and this function returns False without showing a message of its
                    ' own.
                    If GLDLLVar.ELO_Server Is Nothing Then Call EloOpen(False)

                    If GLDLLVar.ELO_Server Is Nothing Then
                        EloPrivito_OrdnerAnlegen = False
                        Exit Function
                    End If

                    Select Case ue_KTOA.TrimEnd
                        Case "D"
                            ' strKO is the parent path in the client's path notation, where "¶"
                            ' separates the levels.
                            strKO = "¶Debitoren"
                        Case "K"
                            strKO = "¶Kreditoren"
                        Case Else
                            MessageBox.Show("Falsche Kontenart.")
                            EloPrivito_OrdnerAnlegen = False
                            Exit Function
                    End Select

                    ' PrepareObject starts a new object, ObjShort sets its name and ObjIndex its
                    ' parent path, and UpdateObject stores it, returning a negative code on
                    ' failure.
                    GLDLLVar.ELO_Server.PrepareObject(0, 2, 1)
                    GLDLLVar.ELO_Server.ObjShort = ue_NAME1
                    GLDLLVar.ELO_Server.ObjIndex = strKO
                    GLDLLVar.ELO_Server.SetObjAttrib(1, ue_KTO.ToString)
                    objRetcode = GLDLLVar.ELO_Server.UpdateObject()

                    If objRetcode < 0 Then
                        MessageBox.Show("Fehler beim Anlegen des Ordner (Returncode=" & objRetcode.ToString & ")")
                        EloPrivito_OrdnerAnlegen = False
                        Exit Function
                    End If

                    ' The account folder's own path is appended so the subfolders land inside it;
                    ' for example, type "D" and name "Meier" give "¶Debitoren¶Meier".
                    strKO = strKO & "¶" & ue_NAME1

                    ' Main-Ordner anlegen
                    'Angebote
                    GLDLLVar.ELO_Server.PrepareObject(0, 2, 1)
                    GLDLLVar.ELO_Server.ObjShort = "Angebote"
                    GLDLLVar.ELO_Server.ObjIndex = strKO
                    ' Each subfolder is checked separately. The first negative return code ends
                    ' the function with False, and the folders created before it remain.
                    objRetcode = GLDLLVar.ELO_Server.UpdateObject()
                    If objRetcode < 0 Then
                        MessageBox.Show("Fehler beim Anlegen des Ordner (Returncode=" & objRetcode.ToString & ")")
                        EloPrivito_OrdnerAnlegen = False
                        Exit Function
                    End If

                    'Aufträge
                    GLDLLVar.ELO_Server.PrepareObject(0, 2, 1)
                    GLDLLVar.ELO_Server.ObjShort = "Aufträge"
                    GLDLLVar.ELO_Server.ObjIndex = strKO
                    objRetcode = GLDLLVar.ELO_Server.UpdateObject()
                    If objRetcode < 0 Then
                        MessageBox.Show("Fehler beim Anlegen des Ordner (Returncode=" & objRetcode.ToString & ")")
                        EloPrivito_OrdnerAnlegen = False
                        Exit Function
                    End If
                    'Rechnungen
                    GLDLLVar.ELO_Server.PrepareObject(0, 2, 1)
                    GLDLLVar.ELO_Server.ObjShort = "Rechnungen"
                    GLDLLVar.ELO_Server.ObjIndex = strKO
                    objRetcode = GLDLLVar.ELO_Server.UpdateObject()
                    If objRetcode < 0 Then
                        MessageBox.Show("Fehler beim Anlegen des Ordner (Returncode=" & objRetcode.ToString & ")")
                        EloPrivito_OrdnerAnlegen = False
                        Exit Function
                    End If

                    'Verträge
                    GLDLLVar.ELO_Server.PrepareObject(0, 2, 1)
                    GLDLLVar.ELO_Server.ObjShort = "Verträge"
                    GLDLLVar.ELO_Server.ObjIndex = strKO
                    objRetcode = GLDLLVar.ELO_Server.UpdateObject()
                    If objRetcode < 0 Then
                        MessageBox.Show("Fehler beim Anlegen des Ordner (Returncode=" & objRetcode.ToString & ")")
                        EloPrivito_OrdnerAnlegen = False
                        Exit Function
                    End If

                    Select Case ue_KTOA.TrimEnd
                        Case "D"
                            GLDLLVar.ELO_Server.PrepareObject(0, 2, 1)
                            GLDLLVar.ELO_Server.ObjShort = "Leistungsscheine"
                            GLDLLVar.ELO_Server.ObjIndex = strKO
                            objRetcode = GLDLLVar.ELO_Server.UpdateObject()
                            If objRetcode < 0 Then
                                MessageBox.Show("Fehler beim Anlegen des Ordner (Returncode=" & objRetcode.ToString & ")")
                                EloPrivito_OrdnerAnlegen = False
                                Exit Function
                            End If

                            'Regieberichte
                            GLDLLVar.ELO_Server.PrepareObject(0, 2, 1)
                            GLDLLVar.ELO_Server.ObjShort = "Regieberichte"
                            GLDLLVar.ELO_Server.ObjIndex = strKO
                            objRetcode = GLDLLVar.ELO_Server.UpdateObject()
                            If objRetcode < 0 Then
                                MessageBox.Show("Fehler beim Anlegen des Ordner (Returncode=" & objRetcode.ToString & ")")
                                EloPrivito_OrdnerAnlegen = False
                                Exit Function
                            End If
                            'Installationsprotokolle
                            GLDLLVar.ELO_Server.PrepareObject(0, 2, 1)
                            GLDLLVar.ELO_Server.ObjShort = "Installationsprotokolle"
                            GLDLLVar.ELO_Server.ObjIndex = strKO
                            objRetcode = GLDLLVar.ELO_Server.UpdateObject()
                            If objRetcode < 0 Then
                                MessageBox.Show("Fehler beim Anlegen des Ordner (Returncode=" & objRetcode.ToString & ")")
                                EloPrivito_OrdnerAnlegen = False
                                Exit Function
                            End If

                        Case "K"
                            'Lieferscheine
                            GLDLLVar.ELO_Server.PrepareObject(0, 2, 1)
                            GLDLLVar.ELO_Server.ObjShort = "Lieferscheine"
                            GLDLLVar.ELO_Server.ObjIndex = strKO
                            objRetcode = GLDLLVar.ELO_Server.UpdateObject()
                            If objRetcode < 0 Then
                                MessageBox.Show("Fehler beim Anlegen des Ordner (Returncode=" & objRetcode.ToString & ")")
                                EloPrivito_OrdnerAnlegen = False
                                Exit Function
                            End If
                    End Select

                    'Schriftwchsel
                    GLDLLVar.ELO_Server.PrepareObject(0, 2, 1)
                    GLDLLVar.ELO_Server.ObjShort = "Schriftwechsel"
                    GLDLLVar.ELO_Server.ObjIndex = strKO
                    objRetcode = GLDLLVar.ELO_Server.UpdateObject()
                    If objRetcode < 0 Then
                        MessageBox.Show("Fehler beim Anlegen des Ordner (Returncode=" & objRetcode.ToString & ")")
                        EloPrivito_OrdnerAnlegen = False
                        Exit Function
                    End If

                    ' Adds ue_NAME1 to the keyword list "NUMMER"; its result is not checked.
                    GLDLLVar.ELO_Server.AddSw("NUMMER", ".", ue_NAME1)

            End Select
            ' Reached only when no step above exited early.
            EloPrivito_OrdnerAnlegen = True
        Catch ex As Exception
            ' The first box shows the last return code, which is still -1 if the exception came
            ' from the Index Server path.
            MessageBox.Show(objRetcode)
            MessageBox.Show(ex.Message, "EloOrdnerAnlegen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            EloPrivito_OrdnerAnlegen = False
        Finally
            ' Logout runs on success and failure alike. The Windows path leaves eloConn as
            ' Nothing, so nothing is logged out there, and GLDLLVar.ELO_Server stays open.
            If eloConn IsNot Nothing Then
                eloConn.Logout()
                eloConn = Nothing
            End If
            If eloConnFactory IsNot Nothing Then eloConnFactory = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Looks up the account folder with EloPrivito_OrdnerSuchen and opens it with
    ''' EloOrdnerAnzeigen. Returns True only when a folder was found and opening it did not throw.
    ''' </summary>
    Public Function EloPrivito_OrdnerAnzeigen(ByVal ue_KTOA As String, ByVal ue_KTO As Long) As Boolean

        Dim intObjectid As Integer = -1
        Dim objRetcode As Integer = -1
        Dim Keywords As String = ""

        Try

            ' The result of EloPrivito_OrdnerSuchen is used as the folder's object id, and any
            ' negative value counts as not found.
            objRetcode = EloPrivito_OrdnerSuchen(ue_KTOA, ue_KTO, Keywords)
            If objRetcode >= 0 Then
                Call EloOrdnerAnzeigen(objRetcode)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            MessageBox.Show(intObjectid)
            Dim S As New System.Diagnostics.StackTrace()
            Dim F As Fehlermeldung
            ' Exceptions are passed to Fehlermeldung together with the current stack trace, and
            ' the function returns False.
            F = New Fehlermeldung(S, ex, False, "")
            Return False
        End Try

    End Function

End Module
