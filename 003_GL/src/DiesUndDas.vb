' Checks a VAT identification number against the EU VIES SOAP service and fills a result
' structure. UeberpruefeUStId resets the structure with Init and strips spaces. It then splits off
' the two-character country prefix, posts a hand-built SOAP envelope and, when the reply reports
' validity, reads name, address and request date from it. Failures do not throw: each sets
' UID_Valid to False, and all but a negative service answer also put a message in UID_Error.
Imports System.Net
Imports System.Text

Public Module DiesUndDas
  ''' <summary>
  ''' Prüft die Umsatzsteuer-Identnummer über [http://ec.europa.eu/taxation_customs/vies/checkVatService.wsdl]
  ''' </summary>
  ''' <param name="ue_CompleteVAT">Umsatzsteuer-Ident-Nummer inklusive Länderkennung</param>
  ''' <param name="ue_CheckUStId">Ergebnis-Daten</param>
  Public Sub UeberpruefeUStId(ByVal ue_CompleteVAT As String, ByRef ue_CheckUStId As structCheckUStId)

    Try
      ' Reset first so no values from an earlier call survive in the ByRef structure, including on
      ' every early exit below.
      ue_CheckUStId.Init()

      ue_CompleteVAT = ue_CompleteVAT.Replace(" ", "")
      ' Example: "DE 123 456 789" becomes "DE123456789" (11 characters) and passes, while
      ' "DE12345" (7 characters) is rejected here.
      If ue_CompleteVAT.Length < 8 Then
        ue_CheckUStId.UID_Valid = False
        ue_CheckUStId.UID_Error = "Umsatzsteuerident-Nr. ist zu kurz"
        Exit Sub
      End If
      ue_CheckUStId.UID_Number = ue_CompleteVAT
      ' "DE123456789" splits into country code "DE" and number "123456789"; the two leading
      ' characters are taken as they are, without checking that they are letters.
      ue_CheckUStId.UID_CountryCode = Left(ue_CompleteVAT, 2)
      ue_CheckUStId.UID_NumberWhithoutCC = Right(ue_CompleteVAT, ue_CompleteVAT.Length - 2)

      Dim myWebClient As WebClient = New WebClient()
      myWebClient.Encoding = Encoding.UTF8

      Dim SoapMessage As String = "<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:urn=""urn:ec.europa.eu:taxud:vies:services:checkVat:types""><soapenv:Header/><soapenv:Body><urn:checkVat><urn:countryCode>" & ue_CheckUStId.UID_CountryCode & "</urn:countryCode><urn:vatNumber>" & ue_CheckUStId.UID_NumberWhithoutCC & "</urn:vatNumber></urn:checkVat></soapenv:Body></soapenv:Envelope>"
      Dim returnValue As String = ""
      Try
        ' Any network or HTTP failure lands in the inner Catch, which disposes the client and
        ' reports a connection error instead of the raw exception text.
        returnValue = myWebClient.UploadString("http://ec.europa.eu/taxation_customs/vies/services/checkVatService", SoapMessage)
        myWebClient.Dispose()
      Catch
        myWebClient.Dispose()
        ue_CheckUStId.UID_Valid = False
        ue_CheckUStId.UID_Error = "Fehler beim Verbindungsaufbau zu ec.europa.eu"
        Exit Sub
      End Try

      ' Removing the ns2: prefix lets both the plain substring test and ReadToDescendant match
      ' element names without namespace handling.
      returnValue = returnValue.Replace("</ns2:", "</")
      returnValue = returnValue.Replace("<ns2:", "<")

      ' Validity is decided by an exact substring match, not by parsing, so any reply without this
      ' text, such as a SOAP fault, counts as invalid and leaves UID_Error empty.
      If returnValue.Contains("<valid>true</valid>") Then
        ue_CheckUStId.UID_Valid = True
        Dim myXMLReaderSettings As Xml.XmlReaderSettings = New Xml.XmlReaderSettings

        ' Each field is read with a fresh reader from the start of the reply, so the order of
        ' name, address and requestDate in the response does not matter.
        Using oStringReader As IO.StringReader = New IO.StringReader(returnValue)
          Dim oXmlReader As Xml.XmlReader = Xml.XmlReader.Create(oStringReader, myXMLReaderSettings)
          oXmlReader.ReadToDescendant("name")
          ue_CheckUStId.UID_Name = oXmlReader.ReadElementContentAsString
        End Using

        Using oStringReader As IO.StringReader = New IO.StringReader(returnValue)
          Dim oXmlReader As Xml.XmlReader = Xml.XmlReader.Create(oStringReader, myXMLReaderSettings)
          oXmlReader.ReadToDescendant("address")
          ue_CheckUStId.UID_Address = oXmlReader.ReadElementContentAsString
        End Using

        Using oStringReader As IO.StringReader = New IO.StringReader(returnValue)
          Dim oXmlReader As Xml.XmlReader = Xml.XmlReader.Create(oStringReader, myXMLReaderSettings)
          oXmlReader.ReadToDescendant("requestDate")
          ue_CheckUStId.UID_requestDate = oXmlReader.ReadElementContentAsString
        End Using

      Else
        ue_CheckUStId.UID_Valid = False
      End If
    Catch ex As Exception
      ' Any other exception, for example from a Nothing input reaching Replace, ends here with the
      ' exception message as the error text.
      ue_CheckUStId.UID_Valid = False
      ue_CheckUStId.UID_Error = ex.Message
    End Try
  End Sub

  ''' <summary>
  ''' stellt die Parameter für die Prüfung einer Umsatzsteuer-Nr. Bereit
  ''' </summary>
  ''' <remarks>über die Funktion: UeberpruefeUStId</remarks>
  Public Structure structCheckUStId

    ''' <summary>
    ''' Gültigkeit der Umsatzsteuer-Nr.
    ''' </summary>
    Public UID_Valid As Boolean

    ''' <summary>
    ''' die geprüfte UStId
    ''' </summary>
    Public UID_Number As String

    ''' <summary>
    ''' UStId ohne Länderkennung. Wird als Parameter übergeben.
    ''' </summary>
    Public UID_NumberWhithoutCC As String

    ''' <summary>
    ''' zweistelliger Länder-Kennung
    ''' </summary>
    Public UID_CountryCode As String

    ''' <summary>
    ''' Firmenname zur UStId lt. ec.europa.eu
    ''' </summary>
    Public UID_Name As String

    ''' <summary>
    ''' Anschrift der Firma lt. ec.europa.eu
    ''' </summary>
    Public UID_Address As String

    ''' <summary>
    ''' Datum der Abfrage
    ''' </summary>
    Public UID_requestDate As String

    ''' <summary>
    ''' Fehlerbeschreibung
    ''' </summary>
    Public UID_Error As String

    ''' <summary>
    ''' Sets every field to False or an empty string, so callers can read any field without checking
    ''' for Nothing.
    ''' </summary>
    Public Sub Init()
      UID_Valid = False
      UID_Number = ""
      UID_NumberWhithoutCC = ""
      UID_CountryCode = ""
      UID_Name = ""
      UID_Address = ""
      UID_requestDate = ""
      UID_Error = ""
    End Sub
  End Structure


End Module
