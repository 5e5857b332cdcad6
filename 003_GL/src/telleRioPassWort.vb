''' <summary>
''' das interne passwort wird verschlüsselt gespeichert.
''' dazu erzeugt diese klasse einen passwort-code
''' </summary>
Public Class telleRioPassWort

    ''' <summary>
    ''' A 62-character alphabet with 1-based positions: digits 1-10, A-Z 11-36, a-z 37-62.
    ''' Characters outside it pass through unchanged.
    ''' </summary>
    Private Const CodeZeichen As String = "1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz"

    ''' <summary>
    ''' Reverses PWD by adding 23 at odd positions and subtracting 25 at even ones, wrapping by 62.
    ''' For example, "D" at position 1 has index 14, and 14+23=37 gives "a".
    ''' </summary>
    Public Function CodeKlar(ByVal inTxtCode As String) As String
        Dim i, index As Integer
        Dim ch As Char
        Dim outTxtKlar As String = ""

        ' Only trailing spaces are removed; leading spaces take part and shift the position
        ' parity.
        inTxtCode = RTrim(inTxtCode)

        With Me
            For i = 1 To inTxtCode.Length

                ch = CChar(Mid(inTxtCode, i, 1))

                ' Binary comparison makes the lookup case-sensitive. A result of 0 means the
                ' character is not in the alphabet.
                index = InStr(CodeZeichen, CStr(ch), CompareMethod.Binary)

                If index = 0 Then
                    outTxtKlar = outTxtKlar & ch
                Else
                    If i Mod 2 = 0 Then
                        index = index - 25
                        If index < 1 Then index = index + CodeZeichen.Length
                    Else
                        index = index + 23
                        ' For example, "d" (index 40) at position 1 gives 63, which wraps to 1,
                        ' giving "1".
                        If index > CodeZeichen.Length Then index = index - CodeZeichen.Length
                    End If
                    outTxtKlar = outTxtKlar & Mid(CodeZeichen, index, 1)
                End If
            Next
        End With
        Return outTxtKlar
    End Function

    ''' <summary>
    ''' Encodes the plain text exactly as PWD does and returns True only when the result equals the
    ''' given code, so KlarCode(x, PWD(x)) is True.
    ''' </summary>
    Public Function KlarCode(ByVal inTxtKlar As String, ByVal inTxtCode As String) As Boolean
        Dim i, index As Integer
        Dim ch As Char
        Dim outTxtCode As String = ""

        inTxtKlar = RTrim(inTxtKlar)
        inTxtCode = RTrim(inTxtCode)

        With Me
            For i = 1 To inTxtKlar.Length

                ch = CChar(Mid(inTxtKlar, i, 1))

                index = InStr(CodeZeichen, CStr(ch), CompareMethod.Binary)

                If index = 0 Then
                    outTxtCode = outTxtCode & ch
                Else
                    If i Mod 2 = 0 Then
                        index = index + 25
                        If index > CodeZeichen.Length Then index = index - CodeZeichen.Length
                    Else
                        index = index - 23
                        If index < 1 Then index = index + CodeZeichen.Length
                    End If
                    outTxtCode = outTxtCode & Mid(CodeZeichen, index, 1)
                End If
            Next
        End With


        If inTxtCode = outTxtCode Then
            Return True
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Odd positions subtract 23 and even positions add 25, wrapping by 62. For example, "a" (index
    ''' 37) becomes "D" (14) at position 1 and "z" (62) at position 2.
    ''' </summary>
    Friend Function PWD(ByVal inTxtKlar As String) As String

        Dim i, index As Integer
        Dim ch As Char
        Dim outTxtCode As String = ""

        inTxtKlar = RTrim(inTxtKlar)

        With Me
            For i = 1 To inTxtKlar.Length

                ch = CChar(Mid(inTxtKlar, i, 1))

                index = InStr(CodeZeichen, CStr(ch), CompareMethod.Binary)

                If index = 0 Then
                    outTxtCode = outTxtCode & ch
                Else
                    If i Mod 2 = 0 Then
                        index = index + 25
                        If index > CodeZeichen.Length Then index = index - CodeZeichen.Length
                    Else
                        index = index - 23
                        ' For example, "1" (index 1) at position 1 gives -22, and adding 62 gives
                        ' 40, which is "d".
                        If index < 1 Then index = index + CodeZeichen.Length
                    End If
                    outTxtCode = outTxtCode & Mid(CodeZeichen, index, 1)
                End If

            Next
        End With

        Return outTxtCode
    End Function

End Class
