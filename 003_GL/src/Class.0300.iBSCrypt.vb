' Encrypts a string into Base64 AES ciphertext and decrypts it back. The key and IV both come from
' a caller-given password, run through Rfc2898DeriveBytes with a constant salt. Each method
' returns only success or failure; the text result goes into a field, read afterwards through the
' matching read-only property. Both methods derive key material the same way, so text decrypts
' only with the same password and the same key-size flag used to encrypt it.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Public Class iBSCrypt
#Region "Deklarationen"
    Private m_StringVerschluesselt As String
    Private m_StringEntschluesselt As String
#End Region
#Region "Eigenschaften"
    Public ReadOnly Property StringVerschluesselt() As String
        Get
            Return m_StringVerschluesselt
        End Get
    End Property
    Public ReadOnly Property DecryptedString() As String
        Get
            Return m_StringEntschluesselt
        End Get
    End Property
#End Region
#Region "Methoden"
    ''' <summary>
    ''' Returns False on any exception, and because the field is emptied first, StringVerschluesselt
    ''' is then "" rather than an earlier result.
    ''' </summary>
    Public Function Verschluesseln(ue_256bit As Boolean, ue_Klartext As String, ue_ZusatzPasswort As String) As Boolean
        Dim saltBytes As Byte()
        Dim Key As Rfc2898DeriveBytes
        Dim AESmgr As AesManaged
        Dim memStream As MemoryStream
        Dim cryptStream As CryptoStream
        Dim sha2bytes As Byte()
        Try
            m_StringVerschluesselt = ""
            saltBytes = System.Text.Encoding.UTF8.GetBytes("SALT_PLACEHOLDER")
            Key = New Rfc2898DeriveBytes(ue_ZusatzPasswort, saltBytes)
            AESmgr = New AesManaged
            If ue_256bit Then
                AESmgr.KeySize = 256
            Else
                AESmgr.KeySize = 128
            End If
            AESmgr.BlockSize = 128
            ' Key and IV are consecutive slices of one derived byte stream, so Entschluesseln must
            ' take them in the same key-then-IV order. With ue_256bit the key is bytes 0–31 and
            ' the IV bytes 32–47; otherwise the key is bytes 0–15 and the IV bytes 16–31.
            AESmgr.Key = Key.GetBytes(AESmgr.KeySize \ 8)
            AESmgr.IV = Key.GetBytes(AESmgr.BlockSize \ 8)
            memStream = New System.IO.MemoryStream
            cryptStream = New CryptoStream(memStream, AESmgr.CreateEncryptor, CryptoStreamMode.Write)
            sha2bytes = System.Text.Encoding.UTF8.GetBytes(ue_Klartext)
            cryptStream.Write(sha2bytes, 0, sha2bytes.Length)
            ' Writes the final padded block: a 3-byte input such as "abc" yields 16 cipher bytes
            ' and 24 Base64 characters, and even an empty string yields one 16-byte block.
            cryptStream.FlushFinalBlock()
            cryptStream.Close()
            m_StringVerschluesselt = Convert.ToBase64String(memStream.ToArray)
            memStream.Close()
            AESmgr.Clear()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function Entschluesseln(ue_256bit As Boolean, ue_PWverschluesselt As String, ue_ZusatzPasswort As String) As Boolean
        Dim saltBytes As Byte()
        Dim Key As Rfc2898DeriveBytes
        Dim AESmgr As AesManaged
        Dim memStream As MemoryStream
        Dim cryptStream As CryptoStream
        Dim sha2bytes As Byte()
        Try
            m_StringEntschluesselt = ""
            saltBytes = System.Text.Encoding.UTF8.GetBytes("SALT_PLACEHOLDER")
            Key = New Rfc2898DeriveBytes(ue_ZusatzPasswort, saltBytes)
            AESmgr = New AesManaged
            If ue_256bit Then
                AESmgr.KeySize = 256
            Else
                AESmgr.KeySize = 128
            End If
            AESmgr.BlockSize = 128
            AESmgr.Key = Key.GetBytes(AESmgr.KeySize \ 8)
            AESmgr.IV = Key.GetBytes(AESmgr.BlockSize \ 8)
            memStream = New System.IO.MemoryStream
            cryptStream = New CryptoStream(memStream, AESmgr.CreateDecryptor, CryptoStreamMode.Write)
            Try
                sha2bytes = System.Convert.FromBase64String(ue_PWverschluesselt)
                cryptStream.Write(sha2bytes, 0, sha2bytes.Length)
                ' A wrong password or key-size flag usually shows up here as a padding error, and
                ' text that is not Base64 fails at FromBase64String. Both reach the inner Catch
                ' and return False, leaving DecryptedString as "".
                cryptStream.FlushFinalBlock()
                cryptStream.Close()
                m_StringEntschluesselt = System.Text.Encoding.UTF8.GetString(memStream.ToArray)
                memStream.Close()
                AESmgr.Clear()
                Return True
            Catch ex As Exception
                Return False
            End Try
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region
End Class
