' Converts passwords between plain text and a stored code by shifting each character within a
' 62-character alphabet of digits, upper-case and lower-case letters. Both KlarCode overloads
' encode: odd positions move 23 places back and even positions 25 forward, wrapping around the
' alphabet. CodeKlar applies the opposite shifts and so restores the text. Characters outside the
' alphabet pass through unchanged, and trailing spaces are trimmed first.
Imports System.Data.OleDb
Imports GL


Public Class iBS_PassWort

    ''' <summary>
    ''' 1.) Funktionsname:	        CodeKlar 
    ''' 1.1.)Kurzbeschreibung:      Übersetzt Code in Klartextpasswort
    '''  
    ''' 2.)Parameterübersicht:
    '''  2.1.)CodeKlar(Inout):       enthält das codierte Passwort
    ''' 
    ''' 3.)Rückgabewerte:
    '''  3.1.)cStr                   enthält das Klartextpasswort
    ''' </summary>
    ''' <param name="inTxtCode"> codiertes Passwort </param>
    ''' <returns>cStr = Klartextpasswort</returns>
    Function CodeKlar(ByVal inTxtCode As String) As String
        Dim zaehler As Integer '------------------------laufindex
        Dim [cStr] As String = ""
        Dim akChar As Char
        Dim ZeichenPosition As Integer

        ' Trailing spaces are dropped, so a code ending in spaces decodes like one without them.
        inTxtCode = RTrim(inTxtCode)

        For zaehler = 1 To inTxtCode.Length
            akChar = CChar(Mid(inTxtCode, zaehler, 1))
            ' The place is 1-based; 0 means the character is not in the alphabet and is copied as
            ' is.
            ZeichenPosition = InStr("1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz", akChar)

            If (ZeichenPosition = 0) Then
                [cStr] = [cStr] + akChar
            Else

                ' Even positions shift back by 25 and odd ones forward by 23, undoing KlarCode.
                ' One wrap by 62 suffices because each shift is smaller than the alphabet.
                ' Example: n at place 50 in position 1 becomes 73, which wraps to 11, giving A.
                If zaehler Mod 2 = 0 Then
                    ZeichenPosition = ZeichenPosition - 25
                    If ZeichenPosition < 1 Then
                        ZeichenPosition = ZeichenPosition + "1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz".Length
                    End If
                Else
                    ZeichenPosition = ZeichenPosition + 23
                    If ZeichenPosition > "1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz".Length Then
                        ZeichenPosition = ZeichenPosition - "1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz".Length
                    End If
                End If

                [cStr] = [cStr] + Mid("1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz", ZeichenPosition, 1)
            End If
        Next

        Return [cStr]
    End Function

    ''' <summary>
    ''' 1.) Funktionsname:	        KlarCode 
    ''' 1.1.)Kurzbeschreibung:      Prüft Klartextpasswort gegen codiertes Passwort
    '''  
    ''' 2.)Parameterübersicht:
    '''  2.1.)inTxtKlar(Inout):      enthält das Klartextpasswort
    '''  2.2.)inTxtCode              codiertes Passwort
    ''' 
    ''' 3.)Rückgabewerte:
    '''  3.1.)             KlarCode    true = Passwort OK
    '''                                    false= passwortformat ist OK, 
    '''                                           passwort ist falsch
    ''' </summary>
    ''' <param name="inTxtKlar">enthält das Klartextpasswort</param>
    ''' <param name="inTxtCode">codiertes Passwort</param>
    ''' <returns>true = Passwort OK</returns>
    Function KlarCode(ByVal inTxtKlar As String, ByVal inTxtCode As String) As Boolean
        Dim zaehler As Integer
        Dim [cStr] As String = ""
        Dim akChar As Char
        Dim ZeichenPosition As Integer

        ' Both sides are trimmed, so trailing spaces on either side never decide the result.
        inTxtKlar = RTrim(inTxtKlar)
        inTxtCode = RTrim(inTxtCode)

        ' Encodes the plain text exactly like the one-argument KlarCode and compares the result
        ' with the stored code, so the check never decodes the stored value.
        For zaehler = 1 To inTxtKlar.Length
            akChar = CChar(Mid(inTxtKlar, zaehler, 1))
            ZeichenPosition = InStr("1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz", akChar)

            If (ZeichenPosition = 0) Then
                [cStr] = [cStr] + akChar
            Else

                If zaehler Mod 2 = 0 Then
                    ZeichenPosition = ZeichenPosition + 25
                    If ZeichenPosition > "1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz".Length Then
                        ZeichenPosition = ZeichenPosition - "1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz".Length
                    End If
                Else
                    ZeichenPosition = ZeichenPosition - 23
                    If ZeichenPosition < 1 Then
                        ZeichenPosition = ZeichenPosition + "1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz".Length
                    End If
                End If

                [cStr] = [cStr] + Mid("1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz", ZeichenPosition, 1)
            End If
        Next

        ' A length difference after trimming always gives False.
        If inTxtCode = [cStr] Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' 1.) Funktionsname:	        KlarCode 
    ''' 1.1.)Kurzbeschreibung:      Übersetzt Klartextpasswort in Code
    '''  
    ''' 2.)Parameterübersicht:
    '''  2.1.)inTxtKlar(Inout):      enthält das Klartextpasswort
    ''' 
    ''' 3.)Rückgabewerte:
    '''  3.1.)             KlarCode   code des passwortes
    ''' </summary>
    ''' <param name="inTxtKlar">enthält das Klartextpasswort</param>
    ''' <returns>code des Klartext codes </returns>
    Function KlarCode(ByVal inTxtKlar As String) As String
        Dim zaehler As Integer
        Dim [cStr] As String = ""
        Dim akChar As Char
        Dim ZeichenPosition As Integer

        inTxtKlar = RTrim(inTxtKlar)

        ' Odd positions shift back by 23 and even ones forward by 25, wrapping once by 62.
        ' Example: A at place 11 in position 1 gives -12, which wraps to 50, giving n. b at place
        ' 38 in position 2 gives 63, which wraps to 1, giving the digit 1.
        For zaehler = 1 To inTxtKlar.Length
            akChar = CChar(Mid(inTxtKlar, zaehler, 1))
            ZeichenPosition = InStr("1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz", akChar)

            If (ZeichenPosition = 0) Then
                ' Inner spaces and punctuation are not shifted, so they appear unchanged in the
                ' code.
                [cStr] = [cStr] + akChar
            Else

                If zaehler Mod 2 = 0 Then
                    ZeichenPosition = ZeichenPosition + 25
                    If ZeichenPosition > "1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz".Length Then
                        ZeichenPosition = ZeichenPosition - "1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz".Length
                    End If
                Else
                    ZeichenPosition = ZeichenPosition - 23
                    If ZeichenPosition < 1 Then
                        ZeichenPosition = ZeichenPosition + "1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz".Length
                    End If
                End If

                [cStr] = [cStr] + Mid("1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz", ZeichenPosition, 1)
            End If
        Next

        Return [cStr]
    End Function

End Class
