' Files an invoice document into the ELO archive under a customer or supplier folder and reports
' the new archive object id. EloPostbox2Rechnungen takes its document from one of two sources: the
' entry selected in the ELO postbox, or a file named by ue_PfadName. It finds or creates the
' account folder, sets the short name, date and up to fifteen index attributes, and moves the
' object into that folder's "Rechnungen" subfolder. All ELO calls go through the shared
' GLDLLVar.ELO_Server, and GLDLLVar.ELO_Client chooses between the Windows and Java client paths.
Imports System.IO

Partial Public Module DMSELO

    '   #######################################################################################################################
    '   ###    ELO       D  M  S     F U N K T I O N E N      EloPostbox2Rechnungen
    '   #######################################################################################################################
    Public Function EloPostbox2Rechnungen(ByVal ue_EloiBSFelder As structEloiBSFelder, ByRef ue_ObjectId As Integer, Optional ByVal ue_PfadName As String = "") As Boolean
        ' Receives the object id that ELOPrivito_Dokument2ELO produces on the Java path.
        Dim ret_Wert As Integer = 0
        Dim RDName As String = ""
        Dim bActEintrag As Boolean = False
        Dim f_ObjShort As String = ""
        Dim i As Integer = 0
        ' Holds the most recent ELO return code, which the Catch block shows before the error
        ' message.
        Dim ret_val As Integer = -1    '   Rückgabewert

        Try

            ' Reset first so that every early exit leaves the caller with id 0.
            ue_ObjectId = 0

            '   ################################   Elo Initialisieren   #############################################
            If IsNothing(GLDLLVar.ELO_Server) Then Call EloOpen(False)
            ' EloOpen may leave the server unset, so the check is repeated and the function gives
            ' up without a message.
            If IsNothing(GLDLLVar.ELO_Server) Then Return False

            ' The account kind picks the top-level archive folder, and "¶" is the path separator
            ' MoveToArchive expects. Any value other than D or K stops before ELO is touched.
            Select Case ue_EloiBSFelder.KTOA.TrimEnd
                Case "D"
                    RDName = "¶Debitoren"
                Case "K"
                    RDName = "¶Kreditoren"
                Case Else
                    MessageBox.Show("Falsche Kontenart.")
                    Return False
            End Select
            ' A client type matching neither case skips to the final check, and because
            ' ue_ObjectId is still 0 the result is False.
            Select Case GLDLLVar.ELO_Client

                Case enumELOClient.Windows
                    '   ################################   Ist richtiges Kapitel aktiv ?   ##################################
                    If ue_PfadName.Trim = "" Then
                        ' Without a file path the postbox must be the active view, which the
                        ' Windows client reports as view 3.
                        If GLDLLVar.ELO_Server.SelectView(0) <> 3 Then
                            MessageBox.Show("Postbox nicht aktiv")
                            Return False
                        End If

                        '   ############################   Aktive Zeile suchen und prepareobjectex ausführen   ##################################
                        For i = 0 To 1000
                            If GLDLLVar.ELO_Server.PostBoxLineSelected(i) = 1 Then
                                bActEintrag = True
                                Exit For
                            End If
                        Next
                        '       #########################################################
                        '       ##############    Kein aktiver Eintrag - Abbruch
                        '       #########################################################
                        If bActEintrag = False Then
                            MessageBox.Show("Kein Postbox-Eintrag aktiv")
                            Return False
                        End If
                        '       #########################################################
                        '       ##############    Aktiven Eintrag Preparen
                        '       #########################################################
                        If GLDLLVar.ELO_Server.PrepareObjectEX(-1, i, 0) <> -7 Then
                            MessageBox.Show("Bereits verschlagwortet")
                            Return False
                        End If

                    Else

                    End If

                    '   ######################################   Ziel Unterordner   #####################################
                    Dim sDocName As String = ""
                    ' When a folder exists, the search call supplies its name through sDocName. A
                    ' result of 0 or less means no folder was found, so a new one is created named
                    ' "NAME1 - KTO", for example "Müller - 10001".
                    If EloPrivito_OrdnerSuchen(ue_EloiBSFelder.KTOA, ue_EloiBSFelder.KTO, sDocName) <= 0 Then
                        ' #################################   Haupt hat nicht existiert und wurde neu angelegt. #################################
                        sDocName = ue_EloiBSFelder.NAME1 & " - " & ue_EloiBSFelder.KTO.ToString
                        If Not EloPrivito_OrdnerAnlegen(ue_EloiBSFelder.KTOA, ue_EloiBSFelder.KTO, sDocName, "") Then
                            MessageBox.Show("Ordner kann nicht angelegt werden.")
                            Return False
                        End If
                    End If

                    '   ######################################   Objekt und Metadaten einfügen wenn nicht aus pdfskale   ############################################
                    If ue_PfadName.Trim = "" Then
                        ' The entry is prepared again, this time with the caller's mask. On -7 the
                        ' short name comes from the postbox file name without its extension;
                        ' otherwise the short name ELO already holds is kept.
                        ret_val = GLDLLVar.ELO_Server.PrepareObjectEX(-1, i, ue_EloiBSFelder.MaskId)
                        If ret_val = -7 Then
                            f_ObjShort = Path.GetFileNameWithoutExtension(GLDLLVar.ELO_Server.ActivePostFile())
                        Else
                            f_ObjShort = GLDLLVar.ELO_Server.ObjShort
                        End If
                    Else
                        ' For a file from disk, i is still 0, and the short name is the file name
                        ' without its extension.
                        ret_val = GLDLLVar.ELO_Server.PrepareObject(0, 4, ue_EloiBSFelder.MaskId)
                        f_ObjShort = Path.GetFileNameWithoutExtension(ue_PfadName)
                    End If
                    GLDLLVar.ELO_Server.ObjShort = f_ObjShort
                    ' New Date is the default Date value, so an unset ObjXDate leaves the ELO
                    ' document date as it is.
                    If ue_EloiBSFelder.ObjXDate > New Date Then
                        GLDLLVar.ELO_Server.ObjXDate = ue_EloiBSFelder.ObjXDate
                    End If

                    ' Attributes 0 to 14 are written only when non-empty, so blank fields keep
                    ' whatever the mask already holds. ret_val is overwritten each time and is not
                    ' checked.
                    If ue_EloiBSFelder.AttribValue00 <> "" Then
                        ret_val = GLDLLVar.ELO_Server.SetObjAttrib(0, ue_EloiBSFelder.AttribValue00)
                    End If
                    If ue_EloiBSFelder.AttribValue01 <> "" Then
                        ret_val = GLDLLVar.ELO_Server.SetObjAttrib(1, ue_EloiBSFelder.AttribValue01)
                    End If
                    If ue_EloiBSFelder.AttribValue02 <> "" Then
                        ret_val = GLDLLVar.ELO_Server.SetObjAttrib(2, ue_EloiBSFelder.AttribValue02)
                    End If
                    If ue_EloiBSFelder.AttribValue03 <> "" Then
                        ret_val = GLDLLVar.ELO_Server.SetObjAttrib(3, ue_EloiBSFelder.AttribValue03)
                    End If
                    If ue_EloiBSFelder.AttribValue04 <> "" Then
                        ret_val = GLDLLVar.ELO_Server.SetObjAttrib(4, ue_EloiBSFelder.AttribValue04)
                    End If
                    If ue_EloiBSFelder.AttribValue05 <> "" Then
                        ret_val = GLDLLVar.ELO_Server.SetObjAttrib(5, ue_EloiBSFelder.AttribValue05)
                    End If
                    If ue_EloiBSFelder.AttribValue06 <> "" Then
                        ret_val = GLDLLVar.ELO_Server.SetObjAttrib(6, ue_EloiBSFelder.AttribValue06)
                    End If
                    If ue_EloiBSFelder.AttribValue07 <> "" Then
                        ret_val = GLDLLVar.ELO_Server.SetObjAttrib(7, ue_EloiBSFelder.AttribValue07)
                    End If
                    If ue_EloiBSFelder.AttribValue08 <> "" Then
                        ret_val = GLDLLVar.ELO_Server.SetObjAttrib(8, ue_EloiBSFelder.AttribValue08)
                    End If
                    If ue_EloiBSFelder.AttribValue09 <> "" Then
                        ret_val = GLDLLVar.ELO_Server.SetObjAttrib(9, ue_EloiBSFelder.AttribValue09)
                    End If
                    If ue_EloiBSFelder.AttribValue10 <> "" Then
                        ret_val = GLDLLVar.ELO_Server.SetObjAttrib(10, ue_EloiBSFelder.AttribValue10)
                    End If
                    If ue_EloiBSFelder.AttribValue11 <> "" Then
                        ret_val = GLDLLVar.ELO_Server.SetObjAttrib(11, ue_EloiBSFelder.AttribValue11)
                    End If
                    If ue_EloiBSFelder.AttribValue12 <> "" Then
                        ret_val = GLDLLVar.ELO_Server.SetObjAttrib(12, ue_EloiBSFelder.AttribValue12)
                    End If
                    If ue_EloiBSFelder.AttribValue13 <> "" Then
                        ret_val = GLDLLVar.ELO_Server.SetObjAttrib(13, ue_EloiBSFelder.AttribValue13)
                    End If
                    If ue_EloiBSFelder.AttribValue14 <> "" Then
                        ret_val = GLDLLVar.ELO_Server.SetObjAttrib(14, ue_EloiBSFelder.AttribValue14)
                    End If

                    ' An empty argument stores the prepared postbox entry, while a path stores
                    ' that file.
                    If ue_PfadName.Trim = "" Then
                        ret_val = GLDLLVar.ELO_Server.AddPostboxFile("")
                    Else
                        ret_val = GLDLLVar.ELO_Server.AddPostboxFile(ue_PfadName)
                    End If

                    '   ######################################   In definitives Kapitel   #####################################
                    ret_val = GLDLLVar.ELO_Server.MoveToArchive(RDName & "¶" & sDocName & "¶Rechnungen")
                    If ret_val = 1 Then
                        ' The id is read only after a successful move, so a failed move leaves
                        ' ue_ObjectId at 0 and the function returns False.
                        ue_ObjectId = GLDLLVar.ELO_Server.GetEntryId(-2)
                        '   ######################################   Später gebucht nach Rücksprache Reader Seite ###################################
                        If ue_EloiBSFelder.MitPN Then
                            ' When posting data is supplied, a note of type 3 records the user and
                            ' the date in dd.MM.yyyy format.
                            GLDLLVar.ELO_Server.AddNote(ue_ObjectId, 3, "Gebucht - " & ue_EloiBSFelder.PN_BenutzerName & " - " & ue_EloiBSFelder.PN_Datum.ToString("dd.MM.yyyy"))
                        End If
                    End If

                    If ue_PfadName.Trim = "" Then
                        ' The postbox is refreshed and line i is selected again, so the user's
                        ' position in the list is kept.
                        GLDLLVar.ELO_Server.UpdatePostbox()
                        GLDLLVar.ELO_Server.SelectPostBoxLineEx(i, 1)
                    Else

                        ' The source file is moved only after successful archiving. Its new folder
                        ' sits beside it and is named from ZeitMarke as year and month (yyyyMM),
                        ' for example "...\202405\scan.pdf".
                        If ue_ObjectId > 0 Then
                            Try
                                Dim sArchivPfadPdfDatei As String = Path.GetDirectoryName(ue_PfadName) & "\" & ZeitMarke().ToString("yyyyMM")
                                If My.Computer.FileSystem.DirectoryExists(sArchivPfadPdfDatei) = False Then
                                    My.Computer.FileSystem.CreateDirectory(sArchivPfadPdfDatei)
                                End If
                                My.Computer.FileSystem.MoveFile(ue_PfadName, sArchivPfadPdfDatei & "\" & Path.GetFileName(ue_PfadName))

                            Catch ex As Exception
                                ' A failed move only warns the user; the document is already
                                ' archived, so the result stays True.
                                MessageBox.Show("Kann Datei " & ue_PfadName & " nicht verschieben.", "EloPostbox2Rechnungen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End Try
                        End If
                    End If

                    '       ############################################################################################################
                    '       ##############################################    JAVA   ###################################################
                    '       ############################################################################################################
                Case enumELOClient.Java
                    '   ################################   Ist richtiges Kapitel aktiv ?   ##################################
                    If GLDLLVar.ELO_Server.getActiveView() <> 2 Then
                        MessageBox.Show("Postbox nicht aktiv")
                        Return False
                    End If
                    '   ################################   Ist eien Eintrag in der Postbox ?   ##################################
                    If GLDLLVar.ELO_Server.getNumberOfIntrayFiles = 0 Then
                        MessageBox.Show("Postbox ist leer")
                        Return False
                    End If
                    '   ################################   Ist ein Eintrag markiert ?   #####################################
                    Dim sDocName As String = GLDLLVar.ELO_Server.getSelectedIntrayFile
                    If sDocName <> "" Then
                        bActEintrag = True
                    End If
                    If bActEintrag = False Then
                        MessageBox.Show("Kein Postbox-Eintrag aktiv")
                        Return False
                    End If

                    '   ######################################   Alle markierungen löschen   ########################################
                    GLDLLVar.ELO_Server.unselectAllIntrayRows()
                    ELOPrivito_Dokument2ELO(ue_EloiBSFelder, ret_Wert, sDocName, "")
                    If ret_Wert > 0 Then
                        ' A positive ret_Wert is taken as the new object id, and only then is the
                        ' intray file deleted permanently, bypassing the recycle bin.
                        My.Computer.FileSystem.DeleteFile(sDocName, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
                        '       ####################################  Refresch der Postbox  ########################################
                        GLDLLVar.ELO_Server.refreshIntray()
                        ue_ObjectId = ret_Wert
                        ' The Java path returns here directly and never reaches the final id
                        ' check.
                        Return True
                    Else
                        Return False

                    End If
            End Select

            '       ####################################  Rückgabewert  ########################################
            If ue_ObjectId > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' The last ELO return code is shown first, which tells where the sequence stopped, and
            ' then the exception text.
            MessageBox.Show(ret_val)
            MessageBox.Show(ex.Message, "EloPostbox2Rechnungen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function      ' EloPostbox2Rechnungen


End Module
