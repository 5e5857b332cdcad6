' Defines the enums, structures and JSON classes used to exchange payment, offer and index data
' with ELO, plus a class that talks to an ELO indexserver. The DMSELOix constructor opens the
' connection, but only when extended ELO is switched on and URL, user and password are all filled
' in. Its upload, mask-list and field-list methods all share that connection and first check that
' it exists, returning -1 or False if it does not. Exceptions are reported through Fehlermeldung
' and turned into the same failure values. Callers should call Dispose when finished so the
' session is logged out.
Imports System.Data.Odbc
Imports System.Web
Imports System.Xml.Serialization
Imports EloixClient.IndexServer
Imports Newtonsoft.Json

Partial Public Module DMSELO

#Region "ENUMS"
    ''' <summary>
    ''' Numbering starts at 1, so a default-initialised variable of this type holds 0, which matches
    ''' no named member.
    ''' </summary>
    Public Enum enumELOVelreNix_ZahlStatus
        Teilbezahlt = 1
        Bezahlt = 2
    End Enum

    ''' <summary>
    ''' Unbezahlt is 0, so it is also the value a new, unset variable of this type holds.
    ''' </summary>
    Public Enum enumELOOAT_ZahlStatus As Integer
        Unbezahlt = 0
        Teilbezahlt = 1
        Bezahlt = 2
        Ausgeziffert = 3
    End Enum

    Public Enum enumELOAPI_BUCHUNG_IN_ZAVO_Funktion
        Setzen = 1
        loeschen = 2
    End Enum
#End Region

#Region "STRUCTURES"
    Public Structure structELOAPI_BUCHUNG_IN_ZAVO
        Public ObjektId As String
        Public Funktion As enumELOAPI_BUCHUNG_IN_ZAVO_Funktion
        Public ELOAPITicket As String
    End Structure

    Public Structure structELOOAT_Angebot
        Public ObjectId As String
        Public Kurzbezeichnung As String
        Public Angebotsnummer As String
        Public Angebotsdatum As Date
        Public Empfaenger As String

    End Structure

    ''' <summary>
    ''' MitPN decides whether PN_BenutzerName and PN_Datum carry meaning; the fifteen AttribValue
    ''' fields are plain strings with no conversion here.
    ''' </summary>
    Public Structure structEloiBSFelder
        Public KTOA As String
        Public KTO As Long
        Public NAME1 As String
        Public MaskId As Integer
        Public ObjXDate As Date
        Public AttribValue00 As String
        Public AttribValue01 As String
        Public AttribValue02 As String
        Public AttribValue03 As String
        Public AttribValue04 As String
        Public AttribValue05 As String
        Public AttribValue06 As String
        Public AttribValue07 As String
        Public AttribValue08 As String
        Public AttribValue09 As String
        Public AttribValue10 As String
        Public AttribValue11 As String
        Public AttribValue12 As String
        Public AttribValue13 As String
        Public AttribValue14 As String
        Public MitPN As Boolean
        Public PN_BenutzerName As String
        Public PN_Datum As Date
    End Structure
#End Region

#Region "JSON-CLASSES"
    ''' <summary>
    ''' Every property is a String, including amounts, dates and flags, so callers must format them
    ''' as text before Json.NET serializes the property names as keys.
    ''' </summary>
    Public Class jsonELOAPI_SetInvoicePaid
        Public Property objId As String
        Public Property vendorNo As String
        Public Property bank As String
        Public Property payDate As String
        Public Property payAmount As String
        Public Property discountAmount As String
        Public Property isPartialPayment As String
        Public Property isWriteOut As String
        Public Property writeOutUser As String
        Public Property writeOutDate As String
    End Class

    Public Class jsonELOAPI_SetStorno
        Public Property objId As String
        Public Property stornoUser As String
        Public Property stornoDate As String
    End Class
#End Region


End Module

Public Class DMSELOix
    ''' <summary>
    ''' Both fields stay Nothing when the constructor's conditions fail or login throws, and every
    ''' public method checks them before use.
    ''' </summary>
    Private IXconnFactory As IXConnFactory = Nothing
    Private IXConnection As IXConnection = Nothing

    Sub New()
        Try

            ' Any empty URL, user or password skips the login silently, without raising an error.
            If CType(iBSVariable.GLDLLVar.ELO_Erweitert, Boolean) = True _
                    AndAlso iBSVariable.GLDLLVar.ELO_IndexserverURL <> "" _
                    AndAlso iBSVariable.GLDLLVar.ELO_Benutzer <> "" _
                    AndAlso iBSVariable.GLDLLVar.ELO_Passwort <> "" Then

                IXconnFactory = New IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL, "iBS-Fibu.NET", "2.2")
                ' The client is identified to the server as "ix." plus the machine name, and
                ' ELO_RunAs is passed through unchanged.
                IXConnection = IXconnFactory.Create(iBSVariable.GLDLLVar.ELO_Benutzer, iBSVariable.GLDLLVar.ELO_Passwort, "ix." & System.Environment.MachineName, iBSVariable.GLDLLVar.ELO_RunAs)
            End If
        Catch ex As Exception
            ' The failure is only reported, so the object still exists but has no connection and
            ' its methods return failure values.
            Dim objFehlerMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Logs out first, then drops the references, so any later method call returns its failure
    ''' value.
    ''' </summary>
    Public Sub Dispose()
        Try

            If IXConnection IsNot Nothing Then
                IXConnection.Logout()
                IXConnection = Nothing
            End If
            If IXconnFactory IsNot Nothing Then IXconnFactory = Nothing

        Catch ex As Exception
            Dim objFehlerMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)

        End Try
    End Sub

#Region "Dokument hochladen"
    ''' <summary>
    ''' Creates a new entry under folder ue_OrdnerID with mask ue_MaskID, uploads the file into it
    ''' and returns the new object id, or -1 on any failure.
    ''' </summary>
    Public Function EloiXDokument2ELO(ByVal ue_DokumentenPfad As String, ByVal ue_OrdnerID As Integer, ue_MaskID As Integer, ByVal ue_DokumentLoeschen As Boolean) As Integer
        Try
            If IXconnFactory Is Nothing OrElse IXConnection Is Nothing Then Return -1

            Dim objEditInfo As EditInfo = CType(IXConnection.Ix, IXServicePortIFAuth).createDoc(ue_OrdnerID.ToString, ue_MaskID.ToString, Nothing, EditInfoC.mbSordDocAtt)
            Dim objSord As Sord = objEditInfo.sord
            ' Uses the file name without its extension, e.g. "C:\scan\R123.pdf" gives "R123".
            objSord.name = IO.Path.GetFileNameWithoutExtension(ue_DokumentenPfad)
            ' Only today's date is kept, with the time fixed at 12:00:00.
            objSord.XDateIso = IXConnection.DateToIso(GLModule.iBSDate(ZeitMarke().ToString("dd.MM.yyyy 12:00:00")))
            Dim objDocument As New Document
            ' A single version is uploaded; it takes its path and encryption set from the new sord
            ' so that file and entry are stored together.
            objDocument.docs = {New DocVersion}
            objDocument.docs(0).pathId = objSord.path
            objDocument.docs(0).encryptionSet = objSord.details.encryptionSet
            objDocument.docs(0).ext = IXConnection.GetFileExt(ue_DokumentenPfad)
            ' checkinDocBegin must come before Upload because it supplies the url that the file is
            ' sent to.
            objDocument = CType(IXConnection.Ix, IXServicePortIFAuth).checkinDocBegin(objDocument)
            objDocument.docs(0).uploadResult = IXConnection.Upload(objDocument.docs(0).url, ue_DokumentenPfad)
            ' checkinDocEnd commits the sord and the document together without a lock; the objId
            ' it returns is the result.
            objDocument = CType(IXConnection.Ix, IXServicePortIFAuth).checkinDocEnd(objSord, SordC.mbAll, objDocument, LockC.NO)

            ' A failed delete is ignored, so a successful upload still returns its id.
            Try
                If ue_DokumentLoeschen Then My.Computer.FileSystem.DeleteFile(ue_DokumentenPfad)
            Catch ex As Exception

            End Try

            Return iBSInt(objDocument.objId)
        Catch ex As Exception
            Dim objFehlerMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Appends "id=name" pairs separated by "¿" to whatever the ByRef string already holds, e.g.
    ''' masks 0 "A" and 2 "B" give "0=A¿2=B".
    ''' </summary>
    Public Function EloiXListeMasken(ByRef ue_MaskenListe As String) As Boolean
        Try
            If IXconnFactory Is Nothing OrElse IXConnection Is Nothing Then Return False

            Dim objSordZ As New SordZ()

            Dim objRootEditInfoZ As New EditInfoZ(1L, objSordZ)
            ' Object "1" is checked out without a lock only to read the maskNames list that comes
            ' with it.
            Dim objRootEditInfo As EditInfo = CType(IXConnection.Ix, IXServicePortIFAuth).checkoutSord("1", objRootEditInfoZ, LockC.NO)

            For i = 0 To objRootEditInfo.maskNames.Length - 1
                If objRootEditInfo.maskNames(i).name.Trim <> "" Then
                    If ue_MaskenListe <> "" Then ue_MaskenListe &= "¿"
                    ue_MaskenListe &= objRootEditInfo.maskNames(i).id.ToString & "=" & objRootEditInfo.maskNames(i).name
                End If
            Next
            Return True
        Catch ex As Exception
            Dim objFehlerMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns only the names of the mask's lines, separated by "¿" and appended to the existing
    ''' ByRef text.
    ''' </summary>
    Public Function EloiXListeMaskenFelder(ByVal ue_MaskId As Integer, ByRef ue_FeldListe As String) As Boolean
        Try
            If IXconnFactory Is Nothing OrElse IXConnection Is Nothing Then Return False

            Dim objDocMaskZ As New DocMaskZ(2251799813685248L)

            Dim objDocMask As DocMask = CType(IXConnection.Ix, IXServicePortIFAuth).checkoutDocMask(ue_MaskId.ToString, objDocMaskZ, LockC.NO)

            For i = 0 To objDocMask.lines.Length - 1
                ' Lines with blank names are skipped, so the list can be shorter than the mask.
                If objDocMask.lines(i).name.Trim <> "" Then
                    If ue_FeldListe <> "" Then ue_FeldListe &= "¿"
                    ue_FeldListe &= objDocMask.lines(i).name
                End If
            Next
            Return True
        Catch ex As Exception
            Dim objFehlerMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Return False
        End Try
    End Function
#End Region
End Class
