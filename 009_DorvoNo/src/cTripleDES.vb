' Encrypts and decrypts with Triple DES using one key and IV fixed at construction. The byte
' overloads pass data straight through Transform. The string overloads encode text as UTF-8 and
' return Base64 when encrypting, and reverse both steps when decrypting. Each call builds a fresh
' encryptor or decryptor from the stored key and IV, so the calls can come in any order.
Option Strict On
Imports System
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO

Friend Class cTripleDES

	Private m_des As New TripleDESCryptoServiceProvider()				'object provides the services
	Private m_utf8 As New UTF8Encoding()												'string conversions
	Private m_key() As Byte																	'encryption key
	Private m_iv() As Byte																	'init vector 8 byte key
	Private ReadOnly hIV() As Byte = {1, 2, 3, 4, 5, 6, 7, 8}
	Private ReadOnly hKEY() As Byte = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24}

	Public Sub New(ByVal key() As Byte, ByVal iv() As Byte)
		' A key or IV whose text form is blank, once NUL characters are stripped and the rest
		' trimmed, is swapped for the matching built-in default.
		Dim ivvalue As String = Trim(Replace(StringHelper.ByteArrayToTextString(iv), Chr(0), ""))
		Dim keyvalue As String = Trim(Replace(StringHelper.ByteArrayToTextString(key), Chr(0), ""))

		If ivvalue = "" Then iv = hIV
		If keyvalue = "" Then key = hKEY

		m_key = key
		m_iv = iv

		Return
	End Sub
	Public Function Encrypt(ByVal input() As Byte) As Byte()
		Return (Transform(input,
				  m_des.CreateEncryptor(m_key, m_iv)))
	End Function

	Public Function Decrypt(ByVal input() As Byte) As Byte()
		Return (Transform(input,
				  m_des.CreateDecryptor(m_key, m_iv)))
	End Function

	Public Function Encrypt(ByVal text As String) As String
		Dim input() As Byte = m_utf8.GetBytes(text)
		Dim output() As Byte = Transform(input,
				  m_des.CreateEncryptor(m_key, m_iv))

		Return Convert.ToBase64String(output)
	End Function

	Public Function Decrypt(ByVal text As String) As String
		Dim input() As Byte = Convert.FromBase64String(text)
		Dim output() As Byte = Transform(input,
				  m_des.CreateDecryptor(m_key, m_iv))

		Return m_utf8.GetString(output)
	End Function

	Private Function Transform(ByVal input() As Byte,
			  ByVal CryptoTransform As ICryptoTransform) As Byte()
		' create the necessary streams
		Dim memStream As New MemoryStream()
		Dim cryptStream As CryptoStream = New CryptoStream(memStream,
		  CryptoTransform,
		  CryptoStreamMode.Write)
		' transform the bytes as requested
		cryptStream.Write(input, 0, input.Length)
		' FlushFinalBlock writes out the last padded block; with the default PKCS7 padding, a
		' 10-byte input gives 16 bytes and an empty input gives 8.
		cryptStream.FlushFinalBlock()
		' Read the memory stream and
		' convert it back into byte array
		memStream.Position = 0
		' The upper bound is the length minus one because VB array bounds are inclusive.
		Dim result(
			  CType(memStream.Length - 1, Integer)) As Byte
		memStream.Read(result, 0, CType(result.Length, Integer))
		' close and release the streams
		memStream.Close()
		cryptStream.Close()
		' hand back the encrypted buffer
		Return result
	End Function

End Class
