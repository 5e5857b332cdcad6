' Wraps PDF bytes in an XML envelope for storage and unwraps them again. The Serializer property
' puts the bytes into a SerializedProperties with Info set to 1 and serializes it with
' XmlSerializer. It then converts the XML to ASCII bytes and keeps the Compress.CompressByte
' result only when that result is shorter. DeSerialize accepts either form by decompressing and
' checking which text contains "xml", then treats an Info above zero as the mark of a valid
' envelope. Any exception makes Serializer return Nothing and DeSerialize return False.
Imports System.Exception 
Imports System
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization

<Serializable()> _
    Public Class SerializedProperties
    ''' <summary>
    ''' Each flag is stored negated, so the False default means the action is allowed. ExportAllowed
    ''' and PrintingAllowed are inverse views of the same fields, and XmlSerializer writes both the
    ''' fields and these properties.
    ''' </summary>
    Public DoNotAllowExport As Boolean = False
    Public DoNotAllowPrint As Boolean = False
    Property ExportAllowed() As Boolean
        Get
            If DoNotAllowExport Then Return False
            Return True
        End Get

        Set(ByVal Value As Boolean)
            If Value = True Then
                DoNotAllowExport = False
            Else : DoNotAllowExport = True
            End If
        End Set
    End Property
    Property PrintingAllowed() As Boolean
        Get
            If DoNotAllowPrint Then Return False
            Return True
        End Get

        Set(ByVal Value As Boolean)
            If Value = True Then
                DoNotAllowPrint = False
            Else : DoNotAllowPrint = True
            End If
        End Set
    End Property

    Public Info As Integer = 0
    ''' <summary>
    ''' XmlSerializer writes this array through PDF_Bytes as base64 text, which keeps the XML in
    ''' plain ASCII.
    ''' </summary>
    Private PDFBytes() As Byte
    Property PDF_Bytes() As Byte()
        Get
            Return PDFBytes

        End Get

        Set(ByVal Value As Byte())
            PDFBytes = Value

        End Set
    End Property
    ''' <summary>
    ''' XmlSerializer needs this parameterless constructor to rebuild the object.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The argument is not stored, so Info stays 0 until the caller assigns it.
    ''' </summary>
    Public Sub New(ByVal Info As Integer)
    End Sub

End Class
Public Class Serializer
    Public Shared ReadOnly Property Serializer(ByVal PDF_Bytes() As Byte) As Byte()
        Get
            Try
                Dim RetVal As String = ""
                Dim SerP As New SerializedProperties(1)
                Dim CmprsdBytes() As Byte = {}
                Dim UncmprsdBytes() As Byte = {}

                ' DeSerialize rejects any envelope whose Info is not above zero.
                SerP.Info = 1
                SerP.PDF_Bytes = PDF_Bytes
                Dim writer As XmlSerializer = New XmlSerializer(GetType(SerializedProperties))
                Dim file As StringWriter = New StringWriter
                writer.Serialize(file, SerP)
                RetVal = file.ToString()
                file.Close()
                UncmprsdBytes = StringHelper.TextStringToByteArray(RetVal)
                CmprsdBytes = Compress.CompressByte(UncmprsdBytes)
                ' The compressed bytes are kept only if they are strictly shorter and longer than
                ' one byte. For example, 1000 bytes of XML compressed to 400 returns the 400,
                ' while 1000 compressed to 1100 returns the plain XML.
                If (CmprsdBytes.Length < UncmprsdBytes.Length) And (CmprsdBytes.Length > 1) Then
                    Return CmprsdBytes
                Else
                    Return UncmprsdBytes
                End If
            Catch
                Return Nothing
            End Try
        End Get
    End Property

    Public Shared Function DeSerialize(ByVal Input() As Byte, ByRef info As Integer, ByRef PDF_Bytes() As Byte) As Boolean
        Dim Success As Boolean = False
        Try
            Dim CmprsdBytes() As Byte = {}
            Dim UncmprsdBytes() As Byte = {}
            Dim RetVal As String = ""
            Dim reader As XmlSerializer
            Dim file As StringReader
            Dim SerP As SerializedProperties
            Dim strCmprsdBytes As String = ""
            Dim strUncmprsdBytes As String = ""
            CmprsdBytes = Input
            UncmprsdBytes = Compress.DecompressByte(Input)
            strCmprsdBytes = StringHelper.ByteArrayToTextString(CmprsdBytes)
            strUncmprsdBytes = StringHelper.ByteArrayToTextString(UncmprsdBytes)

            ' A case-insensitive "xml" match in the decompressed text selects that text; otherwise
            ' the input itself is parsed as uncompressed XML.
            If InStr(LCase(strUncmprsdBytes), "xml") > 0 Then
                RetVal = strUncmprsdBytes
            Else
                RetVal = strCmprsdBytes
            End If

            reader = New XmlSerializer(GetType(SerializedProperties))
            file = New StringReader(RetVal)
            SerP = CType(reader.Deserialize(file), SerializedProperties)
            ' info is set to the stored value even when the result is False, and PDF_Bytes is
            ' assigned only on success.
            info = 0
            info = SerP.Info
            If info > 0 Then
                PDF_Bytes = SerP.PDF_Bytes
                file.Close()
                Return True
            Else
                Return False
            End If
        Catch
            Return False
        End Try
    End Function

End Class
