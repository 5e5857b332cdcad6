Imports System.IO
Imports System.IO.Compression

''' <summary>
''' GZip packing for Serializer. DecompressByte returns an empty array for data that is not
''' packed, so Serializer.DeSerialize can fall back to the plain XML.
''' </summary>
Friend Module Compress

    Public Function CompressByte(ByVal Data() As Byte) As Byte()
        Using ms As New MemoryStream
            Using gz As New GZipStream(ms, CompressionMode.Compress)
                gz.Write(Data, 0, Data.Length)
            End Using
            Return ms.ToArray()
        End Using
    End Function

    Public Function DecompressByte(ByVal Data() As Byte) As Byte()
        Try
            Using gz As New GZipStream(New MemoryStream(Data), CompressionMode.Decompress), ms As New MemoryStream
                gz.CopyTo(ms)
                Return ms.ToArray()
            End Using
        Catch
            Return New Byte() {}
        End Try
    End Function

End Module
