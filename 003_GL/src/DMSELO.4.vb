' Keeps the index fields of an already archived ELO document in step with a bookkeeping row, and
' files a document into an ELO folder for one customer. EloVerschlagwortungAendern takes the
' object id from the row and reads the booking-circle setting from FISTAMM over ODBC. It resolves
' an item ident with GetItemID and then uses the shared GLDLLVar.ELO_Server to compare 15
' attributes, writing back only the ones that differ. ELOSoldevel_2Email opens its own Index
' Server session and checks in the file in begin, upload, end order, then logs out. Both functions
' report exceptions through Fehlermeldung and return False.
Imports EloixClient.IndexServer
Imports System.Runtime.InteropServices.ComTypes
Imports Infragistics.Win.UltraWinTabControl
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.IO
Imports Infragistics.Win.UltraWinToolTip
Imports System.Deployment.Application
Imports System.Web.UI
Imports System.Web.UI.Page
Imports Infragistics.Documents.Excel

Partial Public Module DMSELO

    ''' <summary>
    ''' Returns True when the row carries no object id or after the attributes are synchronised.
    ''' Returns False for an unknown table name, an empty item ident, a missing server or an
    ''' exception. If EloLadeEloiBSFelder returns False, control leaves the Try without an
    ''' assignment, so the function returns Boolean's default, False.
    ''' </summary>
    Public Function EloVerschlagwortungAendern(ByVal ue_Tabelle As String, ByVal ue_drFITabelle As DataRow) As Boolean

        Dim cnnStrg As OdbcConnection = Nothing
        Dim oDbCmd As OdbcCommand = Nothing
        Dim ELObjectID As Integer = 0
        Dim sEloBelegIdent As String
        Dim EloiBSFeld As structEloiBSFelder
        EloiBSFeld = New structEloiBSFelder
        Dim bChanged As Boolean = False

        Try

            Select Case ue_Tabelle
                Case "FIBUCH"
                    ' Mid(..., 5) drops the first four characters and keeps the rest, which iBSInt
                    ' converts. For example, "ABCD1234" yields "1234", which becomes 1234.
                    ' FIRECHBU applies the same rule to IDENT_ARCHIV.
                    ELObjectID = iBSInt(Mid(iBSStr(ue_drFITabelle("TEXT2")), 5))
                Case "FIRECHBU"
                    ELObjectID = iBSInt(Mid(iBSStr(ue_drFITabelle("IDENT_ARCHIV")), 5))
                Case Else
                    MessageBox.Show("Fehlerhafter Übergabesatz.", "EloVerschlagwortungAendern", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    EloVerschlagwortungAendern = False
                    Exit Function
            End Select

            ' An id of zero or below means nothing is archived for this row. This counts as
            ' success, so the database and ELO are never touched.
            If ELObjectID <= 0 Then
                EloVerschlagwortungAendern = True
                Exit Function
            End If


            ' The connection opens only after the id check. The Finally block closes and disposes
            ' it on every exit, including the Exit Function paths below.
            cnnStrg = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
            cnnStrg.Open()
            oDbCmd = New OdbcCommand
            oDbCmd.Connection = cnnStrg
            ' Buchungskreis aus Stammdaten auslesen.
            oDbCmd.CommandText = "SELECT DATEN FROM FISTAMM WHERE FIRMA = ?" & _
                "   AND IDENT = 'BELKR_SE'   AND SO_NR = '#'   AND BENUTZER = '*'"
            oDbCmd.CommandType = CommandType.Text
            ' ODBC binds "?" placeholders by position, not by name, so this single parameter must
            ' stay the only one and stay in this order.
            oDbCmd.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(ue_drFITabelle("FIRMA"))
            Dim sStammdaten As String = iBSStr(oDbCmd.ExecuteScalar())
            ' ELOItemID aus Stammdaten auslesen.
            sEloBelegIdent = GetItemID(sStammdaten, iBSStr(ue_drFITabelle("BELKR")).TrimEnd())
            ' An empty ident means the booking circle of this row has no ELO mapping in the master
            ' data. The function stops with False before any ELO call.
            If sEloBelegIdent.Trim() = "" Then
                EloVerschlagwortungAendern = False
                Exit Function
            End If


            ' The comparisons below read the AttribValue00 to AttribValue14 fields of EloiBSFeld
            ' after this call.
            If EloLadeEloiBSFelder(sEloBelegIdent, ue_Tabelle, ue_drFITabelle, EloiBSFeld) = True Then
                ' The shared server object is opened lazily, only when missing. The second check
                ' catches an EloOpen that left it Nothing.
                If GLDLLVar.ELO_Server Is Nothing Then EloOpen(False)
                If GLDLLVar.ELO_Server Is Nothing Then
                    EloVerschlagwortungAendern = False
                    Exit Function
                End If
                ' PrepareObject selects the archived object that the following GetObjAttrib and
                ' SetObjAttrib calls act on, so it must come before them.
                GLDLLVar.ELO_Server.PrepareObject(ELObjectID, 0, 0)

                'Feld 0
                If GLDLLVar.ELO_Server.GetObjAttrib(0) <> EloiBSFeld.AttribValue00 Then
                    ' Each block writes only a differing field and records that something changed.
                    ' For example, if only field 3 differs, there is one SetObjAttrib call and one
                    ' UpdateObject call.
                    bChanged = True
                    GLDLLVar.ELO_Server.SetObjAttrib(0, EloiBSFeld.AttribValue00)
                End If

                'Feld 1
                If GLDLLVar.ELO_Server.GetObjAttrib(1) <> EloiBSFeld.AttribValue01 Then
                    bChanged = True
                    GLDLLVar.ELO_Server.SetObjAttrib(1, EloiBSFeld.AttribValue01)
                End If

                'Feld 2
                If GLDLLVar.ELO_Server.GetObjAttrib(2) <> EloiBSFeld.AttribValue02 Then
                    bChanged = True
                    GLDLLVar.ELO_Server.SetObjAttrib(2, EloiBSFeld.AttribValue02)
                End If

                'Feld 3
                If GLDLLVar.ELO_Server.GetObjAttrib(3) <> EloiBSFeld.AttribValue03 Then
                    bChanged = True
                    GLDLLVar.ELO_Server.SetObjAttrib(3, EloiBSFeld.AttribValue03)
                End If

                'Feld 4
                If GLDLLVar.ELO_Server.GetObjAttrib(4) <> EloiBSFeld.AttribValue04 Then
                    bChanged = True
                    GLDLLVar.ELO_Server.SetObjAttrib(4, EloiBSFeld.AttribValue04)
                End If

                'Feld 5
                If GLDLLVar.ELO_Server.GetObjAttrib(5) <> EloiBSFeld.AttribValue05 Then
                    bChanged = True
                    GLDLLVar.ELO_Server.SetObjAttrib(5, EloiBSFeld.AttribValue05)
                End If

                'Feld 6
                If GLDLLVar.ELO_Server.GetObjAttrib(6) <> EloiBSFeld.AttribValue06 Then
                    bChanged = True
                    GLDLLVar.ELO_Server.SetObjAttrib(6, EloiBSFeld.AttribValue06)
                End If

                'Feld 7
                If GLDLLVar.ELO_Server.GetObjAttrib(7) <> EloiBSFeld.AttribValue07 Then
                    bChanged = True
                    GLDLLVar.ELO_Server.SetObjAttrib(7, EloiBSFeld.AttribValue07)
                End If

                'Feld 8
                If GLDLLVar.ELO_Server.GetObjAttrib(8) <> EloiBSFeld.AttribValue08 Then
                    bChanged = True
                    GLDLLVar.ELO_Server.SetObjAttrib(8, EloiBSFeld.AttribValue08)
                End If

                'Feld 9
                If GLDLLVar.ELO_Server.GetObjAttrib(9) <> EloiBSFeld.AttribValue09 Then
                    bChanged = True
                    GLDLLVar.ELO_Server.SetObjAttrib(9, EloiBSFeld.AttribValue09)
                End If

                'Feld 10
                If GLDLLVar.ELO_Server.GetObjAttrib(10) <> EloiBSFeld.AttribValue10 Then
                    bChanged = True
                    GLDLLVar.ELO_Server.SetObjAttrib(10, EloiBSFeld.AttribValue10)
                End If

                'Feld 11
                If GLDLLVar.ELO_Server.GetObjAttrib(11) <> EloiBSFeld.AttribValue11 Then
                    bChanged = True
                    GLDLLVar.ELO_Server.SetObjAttrib(11, EloiBSFeld.AttribValue11)
                End If

                'Feld 12
                If GLDLLVar.ELO_Server.GetObjAttrib(12) <> EloiBSFeld.AttribValue12 Then
                    bChanged = True
                    GLDLLVar.ELO_Server.SetObjAttrib(12, EloiBSFeld.AttribValue12)
                End If

                'Feld 13
                If GLDLLVar.ELO_Server.GetObjAttrib(13) <> EloiBSFeld.AttribValue13 Then
                    bChanged = True
                    GLDLLVar.ELO_Server.SetObjAttrib(13, EloiBSFeld.AttribValue13)
                End If

                'Feld 14
                If GLDLLVar.ELO_Server.GetObjAttrib(14) <> EloiBSFeld.AttribValue14 Then
                    bChanged = True
                    GLDLLVar.ELO_Server.SetObjAttrib(14, EloiBSFeld.AttribValue14)
                End If

                ' UpdateObject runs once after all 15 fields are set, and only if at least one
                ' differed. An index that already matches is not saved again.
                If bChanged Then GLDLLVar.ELO_Server.UpdateObject()

                EloVerschlagwortungAendern = True
                Exit Function

            End If

        Catch ex As Exception
            ' Creating Fehlermeldung reports the exception together with the current stack trace.
            ' The caller only sees False.
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            EloVerschlagwortungAendern = False
            Exit Function

        Finally
            ' The command is disposed before the connection, because it holds a reference to that
            ' connection.
            If Not oDbCmd Is Nothing Then
                oDbCmd.Dispose()
            End If

            If Not cnnStrg Is Nothing Then
                If cnnStrg.State <> ConnectionState.Closed Then
                    cnnStrg.Close()
                End If
                cnnStrg.Dispose()
            End If

        End Try


    End Function

    ''' <summary>
    ''' Files a document into the given ELO folder, with subject, sender, recipient and today's
    ''' date. It only runs for customer SOLDEVEL. Other customers and an empty path return True
    ''' without archiving. A missing file shows a message and returns False.
    ''' </summary>
    Public Function ELOSoldevel_2Email(ByVal ue_OrdnerObjectId As String, _
                                      ByVal ue_DokumentenPfad As String, _
                                      ByVal ue_Betreff As String, _
                                      ByVal ue_Von As String, _
                                      ByVal ue_An As String) As Boolean

        ' Spezielle Function für ELO-Soldevel
        ' Rufe aus der Funktion WriteEloEmailInBox heraus.

        Dim oEloIXFactory As EloixClient.IndexServer.IXConnFactory = Nothing
        ' Both variables are declared outside the Try so that the Finally block can log out,
        ' whichever path exits.
        Dim oEloIX As EloixClient.IndexServer.IXConnection = Nothing
        Dim strSpalte As String = ""

        Try

            ' An empty path counts as success, the same as another customer, so callers are not
            ' stopped by the gate.
            If GLDLLVar.KundenKuerzel <> "SOLDEVEL" OrElse ue_DokumentenPfad.Trim() = "" Then
                'während Umstellung nach ELO zu überhören
                Return True
            End If

            ' Checking for the file before logging in avoids opening a server session for a
            ' document that cannot be uploaded.
            If My.Computer.FileSystem.FileExists(ue_DokumentenPfad) = False Then
                MessageBox.Show("Kann Dokument nicht finden [" & ue_DokumentenPfad & "].", "ELOSoldevel_2Email", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' IX Conn
            oEloIXFactory = New EloixClient.IndexServer.IXConnFactory(GLDLLVar.ELO_IndexserverURL, "ELO-Soldevel", "1.0")
            ' Creates a logged-in session with the configured user and password, acting as
            ' GLDLLVar.ELO_RunAs. The Finally block must log out of it.
            oEloIX = oEloIXFactory.Create(GLDLLVar.ELO_Benutzer, GLDLLVar.ELO_Passwort, "SOLDEVELix", GLDLLVar.ELO_RunAs)

            ' createDoc only prepares an edit description inside the given folder. Nothing is
            ' stored on the server until checkinDocEnd.
            Dim eo As EloixClient.IndexServer.EditInfo = oEloIX.Ix.createDoc(ue_OrdnerObjectId, CStr(2), Nothing, EloixClient.IndexServer.EditInfoC.mbSordDocAtt)
            Dim so As Sord = eo.sord
            ' Betreff eintragen
            so.name = ue_Betreff
            ' KoGo
            so.XDateIso = ZeitMarke().ToString("yyyyMMdd")

            ' Von
            strSpalte = ue_Von
            ' The first two index keys receive sender and recipient as single-element arrays. This
            ' relies on the sord returned by createDoc having at least two objKeys entries.
            so.objKeys(0).data = {strSpalte}

            ' An
            strSpalte = ue_An
            so.objKeys(1).data = {strSpalte}

            ' Insert the document
            Dim d As New EloixClient.IndexServer.Document()
            ' 2. Notice that 'd.docs' is an array. You can add multiple versions (or alternates) of 
            '    a document at once. Simply add more 'docs' entries.
            '    Added EloixClient.IndexServer.DocVersion to parameter list since we now assume static references to IndexServer
            '    namespace.
            d.docs = New EloixClient.IndexServer.DocVersion() {New EloixClient.IndexServer.DocVersion()}
            ' The version takes its storage path and encryption set from the sord, so the uploaded
            ' file is stored the way the archive entry expects.
            d.docs(0).pathId = so.path
            d.docs(0).encryptionSet = so.details.encryptionSet
            ' The extension is taken from the local file path, so the stored version keeps the
            ' file's type.
            d.docs(0).ext = oEloIX.GetFileExt(ue_DokumentenPfad)
            ' checkinDocBegin, Upload, and checkinDocEnd can now be called with just 1 document specified in the arguments as an array
            d = oEloIX.Ix.checkinDocBegin(d)
            ' checkinDocBegin supplies the upload URL in d.docs(0).url. The upload result must be
            ' stored in the document before checkinDocEnd, which therefore has to come last.
            d.docs(0).uploadResult = oEloIX.Upload(d.docs(0).url, ue_DokumentenPfad)
            ' 5. You can also control whether to check out (must look at sord.lockId to see whether it was indeed locked),
            '    and also control which sordZ levels should be returned (SordC.mbAll returns everything for
            '    convenience)
            ' Added EloixClient.IndexServer.SordC, EloixClient.IndexServer.LockC to parameters since we now assume static references to IndexServer
            ' namespace.
            d = oEloIX.Ix.checkinDocEnd(so, SordC.mbAll, d, LockC.NO)

            ' Reaching this point means checkinDocEnd returned without an exception. The result d
            ' is not inspected further.
            Return True

        Catch ex As Exception
            ' Upload or check-in failures end here. The Finally block still logs out of the
            ' session.
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False

        Finally
            ' Logout runs on every exit once a session exists, including the early returns inside
            ' the Try.
            If (Not oEloIX Is Nothing) Then
                oEloIX.Logout()
                oEloIX = Nothing
            End If

            If (Not oEloIXFactory Is Nothing) Then
                oEloIXFactory = Nothing
            End If
        End Try

    End Function

End Module
