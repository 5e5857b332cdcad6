' Conversion helpers shared by the converter and the serializer. They cover base64 and ASCII text
' conversions, reading the clipboard as RTF through a temporary RichTextBox, joining byte arrays,
' and moving between arrays and streams.
Imports System.IO
Imports System.Text
Imports System.Drawing

Friend Module StringHelper


    Public Function B64StringToByteArray(ByRef str As String) As Byte()
        ' Under On Error Resume Next, an exception in the Return expression skips to End Function,
        ' so the result is Nothing.
        On Error Resume Next
        Return Convert.FromBase64String(str)
    End Function

    Public Function ByteArrayToB64String(ByRef Barr() As Byte) As String
        On Error Resume Next
        Return Convert.ToBase64String(Barr)
    End Function

    ''' <summary>
    ''' ASCII encoding maps each character to one byte and each non-ASCII character to "?", so such
    ''' characters are lost in a round trip.
    ''' </summary>
    Public Function TextStringToByteArray(ByRef str As String) As Byte()
        On Error Resume Next
        Dim enc As ASCIIEncoding = New ASCIIEncoding()
        Return enc.GetBytes(str)
    End Function

    Public Function ByteArrayToTextString(ByRef Barr() As Byte) As String
        On Error Resume Next
        Dim enc As ASCIIEncoding = New ASCIIEncoding()
        Return enc.GetString(Barr)
    End Function

    Public ReadOnly Property ClipboardRTF() As String
        Get
            Dim MemoCB As New System.Windows.Forms.RichTextBox
            Dim objFont As Font = Nothing
            Try
                objFont = New Font("Calibri", 12, FontStyle.Regular)
                MemoCB.Font = objFont

                ' Paste pulls whatever the clipboard holds into the box. Any error is ignored, and
                ' the empty box's RTF is returned instead.
                MemoCB.Paste()
            Catch ex As Exception

            End Try
            Dim strRtf As String = MemoCB.Rtf
            MemoCB.Dispose()
            If objFont IsNot Nothing Then objFont.Dispose()
            Return strRtf
        End Get
    End Property

    Public ReadOnly Property MergedByteStream(ByVal bStream1() As Byte, ByVal bStream2() As Byte) As Byte()
        Get
            Try
                ' The result holds both inputs back to back: inputs of 3 and 5 bytes give an
                ' 8-byte array, with the second input copied from offset 3. A Nothing input
                ' throws, and the property then returns Nothing.
                Dim bByteStream(bStream1.Length + bStream2.Length - 1) As Byte

                bStream1.CopyTo(bByteStream, 0)
                bStream2.CopyTo(bByteStream, bStream1.Length)

                Return bByteStream
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    Public ReadOnly Property StreamFromArray(ByVal byteArray() As Byte) As Stream
        Get
            ' The stream wraps the array without copying it, so writes through the stream change
            ' the caller's array.
            Return New MemoryStream(byteArray)

        End Get
    End Property

    Public ReadOnly Property ArrayFromStream(ByVal stream As Stream) As Byte()
        Get
            ' A single Read call fills the buffer from the current position. The stream is closed
            ' afterwards, so the caller cannot reuse it.
            Dim length As Integer = Convert.ToInt32(stream.Length)
            Dim byteArray(length - 1) As Byte
            stream.Read(byteArray, 0, length)
            stream.Close()
            Return byteArray
        End Get
    End Property

End Module
