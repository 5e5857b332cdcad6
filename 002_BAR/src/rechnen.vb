' Evaluates a text by recursive descent, one function per precedence level from lowest to highest:
' Vergleich, Summe, Produkt, Potenz, Faktor. A parenthesis or a function argument starts again at
' Vergleich. All levels share the text and the cursor mPos, so Eval must reset both before each
' parse.
Imports System.Globalization

''' <summary>
''' Evaluates a calculation text such as "2*(0,5+1,25):3" or "sin(30)*2". The decimal sign is the
''' comma (a point is read the same), ":" divides like "/", "^" raises to a power and ";" separates
''' function arguments. Names are the functions of rechenFunctionen (sin, sqrt, pi, ifn ...).
''' A text that cannot be read throws an exception, which the callers catch.
''' </summary>
Public Class rechnen

    Private mFunktionen As New rechenFunctionen
    ''' <summary>
    ''' Holds the expression with its blanks removed.
    ''' </summary>
    Private mText As String
    ''' <summary>
    ''' Index of the next unread character in mText.
    ''' </summary>
    Private mPos As Integer

    ''' <summary>
    ''' grad is GRADEINGABEN: "0" reads angles in degrees, "1" in gon.
    ''' </summary>
    Public Function Eval(ByVal ausdruck As String, ByVal grad As String) As Double
        ' Only the first character is used, and it is written to a global, so the setting stays in
        ' force after this call.
        If grad <> "" Then Cls_ibs_global.gl_grad = grad.Chars(0)
        ' Removing blanks also joins digits, so "1 2" is read as 12.
        mText = ausdruck.Replace(" ", "")
        mPos = 0
        Dim wert As Double = Vergleich()
        ' Characters left unread throw. In "1<2<3", the first comparison returns 1 and the
        ' remaining "<3" causes the error.
        If mPos < mText.Length Then Throw New FormatException("Unerwartetes Zeichen '" & mText.Chars(mPos) & "' in " & ausdruck)
        Return wert
    End Function

    Private Function Zeichen() As Char
        ' ChrW(0) at the end matches no operator, so every loop stops there.
        Return If(mPos < mText.Length, mText.Chars(mPos), ChrW(0))
    End Function

    Private Function Vergleich() As Double
        Dim links As Double = Summe()
        ' The two-character operators are tested first, so "<=" is not read as "<" followed by
        ' "=". A comparison gives 1 or 0.
        For Each op As String In New String() {"<=", ">=", "<>", "<", ">", "="}
            If String.CompareOrdinal(mText, mPos, op, 0, op.Length) = 0 Then
                mPos += op.Length
                Dim rechts As Double = Summe()
                Select Case op
                    Case "<=" : Return If(links <= rechts, 1, 0)
                    Case ">=" : Return If(links >= rechts, 1, 0)
                    Case "<>" : Return If(links <> rechts, 1, 0)
                    Case "<" : Return If(links < rechts, 1, 0)
                    Case ">" : Return If(links > rechts, 1, 0)
                    Case Else : Return If(links = rechts, 1, 0)
                End Select
            End If
        Next
        Return links
    End Function

    Private Function Summe() As Double
        Dim wert As Double = Produkt()
        ' The loop makes subtraction left-associative: "8-3-2" gives 3.
        Do
            Select Case Zeichen()
                Case "+"c : mPos += 1 : wert += Produkt()
                Case "-"c : mPos += 1 : wert -= Produkt()
                Case Else : Return wert
            End Select
        Loop
    End Function

    Private Function Produkt() As Double
        Dim wert As Double = Potenz()
        Do
            Select Case Zeichen()
                Case "*"c : mPos += 1 : wert *= Potenz()
                ' Left-associative, like Summe: "8:2:2" gives 2.
                Case "/"c, ":"c : mPos += 1 : wert /= Potenz()
                Case Else : Return wert
            End Select
        Loop
    End Function

    Private Function Potenz() As Double
        Dim basis As Double = Faktor()
        If Zeichen() = "^"c Then
            mPos += 1
            ' The recursion makes "^" right-associative: "2^3^2" gives 2^9 = 512.
            Return Math.Pow(basis, Potenz())
        End If
        Return basis
    End Function

    Private Function Faktor() As Double
        Dim c As Char = Zeichen()
        If c = "-"c OrElse c = "+"c Then
            mPos += 1
            ' A sign binds tighter than "^": "-2^2" gives (-2)^2 = 4.
            Return If(c = "-"c, -Faktor(), Faktor())
        End If
        If c = "("c Then
            mPos += 1
            Dim wert As Double = Vergleich()
            If Zeichen() <> ")"c Then Throw New FormatException("')' fehlt in " & mText)
            mPos += 1
            Return wert
        End If
        Dim start As Integer = mPos
        If Char.IsDigit(c) OrElse c = ","c OrElse c = "."c Then
            While Char.IsDigit(Zeichen()) OrElse Zeichen() = ","c OrElse Zeichen() = "."c
                mPos += 1
            End While
            ' A run such as "1,2,3" becomes "1.2.3", and Double.Parse throws on it.
            Return Double.Parse(mText.Substring(start, mPos - start).Replace(",", "."), CultureInfo.InvariantCulture)
        End If
        If Char.IsLetter(c) OrElse c = "_"c Then
            While Char.IsLetterOrDigit(Zeichen()) OrElse Zeichen() = "_"c
                mPos += 1
            End While
            Dim name As String = mText.Substring(start, mPos - start)
            Dim argumente As New List(Of Object)
            If Zeichen() = "("c Then
                mPos += 1
                If Zeichen() <> ")"c Then
                    argumente.Add(Vergleich())
                    While Zeichen() = ";"c
                        mPos += 1
                        argumente.Add(Vergleich())
                    End While
                End If
                If Zeichen() <> ")"c Then Throw New FormatException("')' fehlt nach " & name)
                mPos += 1
            End If
            ' A name without parentheses, such as "pi", is called with no arguments.
            Return CDbl(CallByName(mFunktionen, name, CallType.Method, argumente.ToArray()))
        End If
        ' Reached for empty text or for a stray operator such as "*".
        Throw New FormatException("Zahl erwartet in " & mText)
    End Function

End Class
