' Connects to a desktop archive client running in the same Windows session and drives it through
' late-bound automation calls: connecting and disconnecting, reading the selected entry, showing a
' document or folder, filing a file into the postbox and running a mask search. EloOpen finds the
' client process, creates the automation object and stores it with the client kind in the shared
' GLDLLVar fields. EloHoleObjectID and the display, postbox and search functions read those fields
' and call EloOpen first when the object is Nothing. Exceptions are caught per function, mostly
' reported through Fehlermeldung, and turned into False or -1.
Imports GL.iBSVariable

Partial Public Module DMSELO

    Public Function EloClose() As Boolean
        Dim fs_iStep As Integer = 0
        Try
            ' ELO beenden
            GLDLLVar.ELO_Server = Nothing
            ' Closing only drops the shared reference; the functions that need it find it Nothing
            ' and reconnect through EloOpen.
            Return True
        Catch ex As Exception
            Dim stack As New StackTrace
            Dim f As New Fehlermeldung(stack, ex, False, "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True once an automation object is stored; ue_OhneMeldung = True suppresses the
    ''' warning boxes, so callers can probe for a client silently.
    ''' </summary>
    Public Function EloOpen(Optional ue_OhneMeldung As Boolean = False) As Boolean
        Dim fs_sClientType As String = ""
        Dim fs_iClientPrrocessID As Integer = 0
        ' Only the session id is kept, so the loop below ignores processes of other users'
        ' sessions on the same machine.
        Dim fs_iELOProcessID As Integer = Diagnostics.Process.GetCurrentProcess().SessionId

        Try
            ' Alte Instanz beenden, falls noch vorhanden
            GLDLLVar.ELO_Server = Nothing

            'Aktive Prozesse abfragen
            For Each fp_MyProcess As Diagnostics.Process In Diagnostics.Process.GetProcesses

                If fp_MyProcess.SessionId <> fs_iELOProcessID Then
                    'nur Prozesse mit der ELO-Session auswerten
                    Continue For
                End If

                'Wenn Anmeldung über Windows-ELO-Client,
                'sonst über Java-Client
                If fp_MyProcess.ProcessName.ToUpper = "ELO32" Then
                    ' Exit For makes the first matching process win; if both client kinds run, the
                    ' enumeration order of GetProcesses decides which one is used.
                    fs_sClientType = "WINDOWS"
                    fs_iClientPrrocessID = fp_MyProcess.Id
                    Exit For
                ElseIf fp_MyProcess.ProcessName.ToUpper = "ELOJAVACLIENTW" OrElse
                          fp_MyProcess.ProcessName.ToUpper = "ELOJAVACLIENT" Then
                    fs_sClientType = "JAVA"
                    fs_iClientPrrocessID = fp_MyProcess.Id
                    Exit For
                ElseIf fp_MyProcess.ProcessName.ToUpper = "JAVAW" AndAlso
                        fp_MyProcess.MainWindowTitle.ToUpper.StartsWith("ELO") Then
                    fs_sClientType = "JAVA"
                    fs_iClientPrrocessID = fp_MyProcess.Id
                    Exit For
                End If
            Next

            If fs_sClientType = "WINDOWS" Then
                ' Verbindung zum Repository herstellen
                GLDLLVar.ELO_Client = enumELOClient.Windows

                ' The ProgID comes from the shared GLDLLVar.ELO_DMS setting.
                GLDLLVar.ELO_Server = CreateObject(GLDLLVar.ELO_DMS)
                ' A negative SelectView(0) result is taken as offline repository or missing login;
                ' the shared state is reset to Ohne and Nothing so later calls see no connection.
                If GLDLLVar.ELO_Server.SelectView(0) < 0 Then
                    ' Repository offline oder User nicht angemeldet
                    GLDLLVar.ELO_Client = enumELOClient.Ohne
                    GLDLLVar.ELO_Server = Nothing
                    If ue_OhneMeldung = False Then
                        MessageBox.Show("Sie sind nicht bei ELO angemeldet.",
                                        "Archivsystem", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    Return False
                End If
            ElseIf fs_sClientType = "JAVA" Then
                ' Verbindung zu Arbeitsplatz-Client herstellen
                GLDLLVar.ELO_Client = enumELOClient.Java
                GLDLLVar.ELO_Client_ProcessId = fs_iClientPrrocessID

                ' This branch makes no login check, so it returns True as soon as the object is
                ' created.
                GLDLLVar.ELO_Server = CreateObject(GLDLLVar.ELO_JavaClient)
            Else
                ' ELO ist noch nicht gestartet
                If ue_OhneMeldung = False Then
                    MessageBox.Show("ELO ist nicht gestartet.",
                                    "Archivsystem", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Return False
            End If

            Return True

        Catch ex As Exception
            Dim stack As New StackTrace
            Dim f As New Fehlermeldung(stack, ex, False, "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the id of the entry selected in the client: 0 when the client kind is neither Java
    ''' nor Windows (for example after a failed EloOpen), -1 on an exception.
    ''' </summary>
    Public Function EloHoleObjectID() As Integer
        Dim fs_iObjektID As Integer = 0

        Try
            ' Mit dem Repository verbinden, falls noch nicht geschehen
            If GLDLLVar.ELO_Server Is Nothing Then EloOpen()

            Select Case GLDLLVar.ELO_Client
                Case enumELOClient.Java
                    fs_iObjektID = GLDLLVar.ELO_Server.getSelectedObjectId()
                Case enumELOClient.Windows
                    fs_iObjektID = GLDLLVar.ELO_Server.GetEntryId(-1)
            End Select
            Return fs_iObjektID
        Catch ex As Exception
            Dim stack As New StackTrace
            Dim f As New Fehlermeldung(stack, ex, False, "")
            ' After an error with the Java client the reference is dropped, so the next call
            ' reconnects.
            If GLDLLVar.ELO_Client = enumELOClient.Java Then EloClose()
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' True only for values that start with "DMS-" and are not exactly "DMS-0": "DMS-123" gives
    ''' True, "DMS-0" and "123" give False; a Nothing value throws on StartsWith and ends in the
    ''' Catch with False.
    ''' </summary>
    Friend Function EloDokumentDa(ue_Suchwert As String) As Boolean
        Try
            If ue_Suchwert = "DMS-0" Then Return False
            If ue_Suchwert.StartsWith("DMS-") Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Dim stack As New StackTrace
            Dim f As New Fehlermeldung(stack, ex, False, "")
            Return False
        End Try
    End Function
    Friend Function EloDokumentAnzeigen(ue_ObjektID As String) As Boolean
        Dim fs_iPMDID As Integer = -1

        Try
            If Not ue_ObjektID.StartsWith("DMS-") Then Return False

            ' Mit dem Repository verbinden, falls noch nicht geschehen
            If GLDLLVar.ELO_Server Is Nothing Then EloOpen()
            If GLDLLVar.ELO_Server Is Nothing Then Return False

            Select Case GLDLLVar.ELO_Client
                Case enumELOClient.Java
                    GLDLLVar.ELO_Server.showArchiveView()
                    ' Mid from position 5 drops the "DMS-" prefix, so "DMS-4711" becomes "4711"
                    ' before iBSInt converts it.
                    GLDLLVar.ELO_Server.gotoObjectId(iBSInt(Mid(ue_ObjektID, 5)))
                Case enumELOClient.Windows
                    ' falls die SearchView nicht vorhanden ist, neu laden
                    Try
                        ' If SelectView throws while fs_iPMDID still holds -1, the connection is
                        ' rebuilt; the Nothing check below covers a reconnect that failed.
                        fs_iPMDID = GLDLLVar.ELO_Server.SelectView(4)
                    Catch ex As Exception
                        If fs_iPMDID = -1 Then EloOpen()
                    End Try
                    If GLDLLVar.ELO_Server Is Nothing Then Return False

                    GLDLLVar.ELO_Server.GoToId(iBSInt(Mid(ue_ObjektID, 5)))
                    ' The client window is brought forward after jumping so the user sees the
                    ' shown entry.
                    GLDLLVar.ELO_Server.BringToFront()
            End Select

            Return True

        Catch ex As Exception
            MessageBox.Show(fs_iPMDID)
            Dim stack As New StackTrace
            Dim f As New Fehlermeldung(stack, ex, False, "")
            If GLDLLVar.ELO_Client = enumELOClient.Java Then EloClose()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' No client-kind check is made: the same members are called on whichever automation object
    ''' EloOpen created.
    ''' </summary>
    Friend Function EloDokument2Postbox(ue_DokumentenPfad As String, ue_Kurztext As String, ue_Langtext As String) As Boolean
        Dim fs_iPMDID As Integer = -1

        Try
            ' Mit dem Repository verbinden, falls noch nicht geschehen
            If GLDLLVar.ELO_Server Is Nothing Then EloOpen()
            If GLDLLVar.ELO_Server Is Nothing Then Return False

            'Neues ELO-Dokument in die lokale Postbox anlegen und Datei verknüpfen
            GLDLLVar.ELO_Server.PrepareObject(0, 4, 0)

            ' Short and long text are set on the object prepared above, before AddPostboxFile
            ' attaches the file at ue_DokumentenPfad.
            GLDLLVar.ELO_Server.ObjShort = ue_Kurztext

            GLDLLVar.ELO_Server.ObjMemo = ue_Langtext

            GLDLLVar.ELO_Server.AddPostboxFile(ue_DokumentenPfad)

            Return True

        Catch ex As Exception
            MessageBox.Show(fs_iPMDID)
            Dim stack As New StackTrace
            Dim f As New Fehlermeldung(stack, ex, False, "")
            Return False
        End Try
    End Function

    Public Function EloOrdnerAnzeigen(ue_OrdnerID As String) As Boolean
        Dim fs_iPMDID As Integer = -1

        Try
            ' Mit dem Repository verbinden, falls noch nicht geschehen
            If GLDLLVar.ELO_Server Is Nothing Then EloOpen()
            If GLDLLVar.ELO_Server Is Nothing Then Return False

            Select Case GLDLLVar.ELO_Client
                Case enumELOClient.Java
                    GLDLLVar.ELO_Server.showArchiveView()
                    ' The Java client gets the folder id unchanged, while the Windows branch below
                    ' negates it.
                    GLDLLVar.ELO_Server.gotoObjectId(iBSInt(ue_OrdnerID))
                Case enumELOClient.Windows
                    ' falls die SearchView nicht vorhanden ist, neu laden
                    Try
                        fs_iPMDID = GLDLLVar.ELO_Server.SelectView(4)
                    Catch ex As Exception
                        If fs_iPMDID = -1 Then EloOpen()
                    End Try
                    If GLDLLVar.ELO_Server Is Nothing Then Return False

                    ' The string is converted implicitly, so "12" becomes GoToId(-12); a
                    ' non-numeric id throws and the function returns False.
                    GLDLLVar.ELO_Server.GoToId(ue_OrdnerID * -1)

                    GLDLLVar.ELO_Server.BringToFront()
            End Select

            Return True

        Catch ex As Exception
            MessageBox.Show(fs_iPMDID)
            Dim stack As New StackTrace
            Dim f As New Fehlermeldung(stack, ex, False, "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True whenever no exception occurs, including when nothing was found or the Java path
    ''' only showed a message; False comes only from the Catch.
    ''' </summary>
    Public Function EloDokumentSuchen(ue_MASKID As Integer, ue_dtSuche As DataTable, ue_SuchFeldName As String) As Boolean
        Dim fs_iCol As Integer = 0
        Dim fs_sSperreVorhanden As String = ""
        Dim fs_bOPOSNeuVorhanden As Boolean = False
        Dim fs_sOPOSKontonummer As String = ""
        Dim fs_iKreditorennummer As Integer = 0
        Dim fs_iResult As Integer = -1

        Try

            ' Mit dem Repository verbinden, falls noch nicht geschehen
            If GLDLLVar.ELO_Server Is Nothing Then EloOpen()
            If GLDLLVar.ELO_Server Is Nothing Then Return False

            Select Case GLDLLVar.ELO_Client
                Case enumELOClient.Java
                    MessageBox.Show("Funktion noch nicht implementiert.", "Suche über Java-Client",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case enumELOClient.Windows
                    ' Prepares a search object for the mask ue_MASKID; the rows below fill its
                    ' attributes.
                    fs_iResult = GLDLLVar.ELO_Server.PrepareObjectEX(0, 0, ue_MASKID)

                    ' The row index is used as the attribute index: row 0 fills attribute 0, row 1
                    ' attribute 1; blank rows are skipped without shifting the indexes of later
                    ' rows.
                    For fs_iRow As Integer = 0 To ue_dtSuche.Rows.Count - 1
                        If iBSStr(ue_dtSuche.Rows(fs_iRow).Item(ue_SuchFeldName)).TrimEnd = "" Then Continue For

                        GLDLLVar.ELO_Server.SetObjAttrib(fs_iRow, iBSStr(ue_dtSuche.Rows(fs_iRow).Item(ue_SuchFeldName)).TrimEnd)
                    Next

                    fs_iResult = GLDLLVar.ELO_Server.DoSearch()

                    ' A DoSearch result of 1 or more is treated as hits; the view is switched with
                    ' SelectView(4) and the DoInvisibleSearch result is shown as a number.
                    If fs_iResult >= 1 Then
                        GLDLLVar.ELO_Server.SelectView(4)
                        fs_iResult = GLDLLVar.ELO_Server.DoInvisibleSearch()
                        MessageBox.Show(fs_iResult.ToString)
                    Else
                        MessageBox.Show("Es wurde nichts gefunden.", "Suche",
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
            End Select

            Return True
        Catch ex As Exception

            MessageBox.Show(fs_iResult)
            ' Errors here go straight to a message box instead of Fehlermeldung.
            MessageBox.Show(ex.Message, "btnVerschiebenPB2GR",
                                                    MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End Try
    End Function


End Module
