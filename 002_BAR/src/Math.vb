''' <summary>
''' Wraps .NET and Visual Basic runtime functions behind lowercase instance methods, with
''' trigonometry that follows an angle unit code read from Cls_ibs_global.gl_grad on every call. rad
''' turns an incoming angle into radians before System.Math.Sin, Cos or Tan is called. bogen_winkel
''' turns a radian result from Asin, Acos, Atan or the acot formula back into the unit through deg
''' or gon. The code is copied into the shared field grad each time, so all instances see the last
''' value read, and a code other than "0" or "1" leaves angles in radians.
''' </summary>
Public Class rechenFunctionen

    Public Shared grad As Char
    Private mMatter As Matter
   
#Region "Patch"
    Public Shared runden_vergleich As Integer = 10
    Public Shared runden_erg As Integer = 6
#End Region

    Public Sub New()
        mMatter = New Matter
    End Sub

#Region "dreh-winkel"
    ''' <summary>
    ''' Converts in place through ByRef as well as returning the result: with code "0", 90 becomes
    ''' 90 × π/180 ≈ 1.5708; with "1", 100 becomes 100 × π/200, the same π/2.
    ''' </summary>
    Public Function rad(ByRef v As Double) As Double

        grad = Cls_ibs_global.gl_grad

        Select Case grad

            Case "0"c

                v = v * ((Me.pi) / 180)
                Return v

            Case "1"c

                v = v * ((Me.pi) / 200)
                Return v
        End Select
        Return v
    End Function

    ''' <summary>
    ''' Inverse of rad, also writing back through ByRef: acos(0) gives π/2, which becomes 90 for
    ''' code "0" (via deg) and 100 for "1" (via gon).
    ''' </summary>
    Public Function bogen_winkel(ByRef bw As Double) As Double

        grad = Cls_ibs_global.gl_grad

        Select Case grad

            Case "0"c

                bw = Me.deg(bw)
                Return bw
            Case "1"c

                bw = Me.gon(bw)
                Return bw
        End Select
        Return bw
    End Function
#End Region

#Region "winkel-eck"
    Public Function gon(ByRef bw As Double) As Double
        Return bw / (Me.pi / 200)
    End Function
    Public Function deg(ByRef bw As Double) As Double
        Return bw / (Me.pi / 180)
    End Function
#End Region

#Region "winkel-funktionen"
    Public Function sin(ByRef v As Double) As Double
        ' rad converts its argument in place, so a local copy is converted and the caller's
        ' variable keeps its value.
        Dim w As Double = v
        rad(w)
        Return System.Math.Sin(w)
    End Function
    ''' <summary>
    ''' The ByRef parameter receives first the radian result and then the converted angle, so a
    ''' variable passed directly ends up holding the returned value; arcsin passes its own copy, so
    ''' its caller's variable is not changed.
    ''' </summary>
    Public Function asin(ByRef v As Double) As Double
        v = System.Math.Asin(v)
        Return bogen_winkel(v)
    End Function
    Public Function arcsin(ByVal v As Double) As Double
        Return asin(v)
    End Function
    ''' <summary>
    ''' rad changes only this ByVal copy; at an angle of exactly 0 the sine is 0 and Double division
    ''' yields infinity instead of throwing.
    ''' </summary>
    Public Function csc(ByVal v As Double) As Double
        rad(v)
        Return 1 / System.Math.Sin(v)
    End Function

    Public Function cos(ByVal v As Double) As Double
        rad(v)
        Return System.Math.Cos(v)
    End Function
    Public Function sec(ByVal v As Double) As Double
        rad(v)
        Return 1 / System.Math.Cos(v)
    End Function

    Public Function acos(ByVal v As Double) As Double
        v = System.Math.Acos(v)
        Return bogen_winkel(v)
    End Function
    Public Function arccos(ByVal v As Double) As Double
        Return acos(v)
    End Function

    Public Function tan(ByVal v As Double) As Double
        rad(v)
        Return System.Math.Tan(v)
    End Function
    Public Function atan(ByVal v As Double) As Double
        v = System.Math.Atan(v)
        Return bogen_winkel(v)
    End Function
    Public Function arctan(ByVal v As Double) As Double
        Return atan(v)
    End Function

    Public Function cot(ByVal v As Double) As Double
        rad(v)
        Return 1 / System.Math.Tan(v)
    End Function
    ''' <summary>
    ''' π/2 − atan(v) puts results between 0 and π: acot(1) = π/4, or 45 for code "0", and acot(−1)
    ''' = 3π/4, or 135.
    ''' </summary>
    Public Function acot(ByVal v As Double) As Double
        v = (Me.pi / 2) - System.Math.Atan(v)
        Return bogen_winkel(v)
    End Function
    Public Function arccot(ByVal v As Double) As Double
        Return acot(v)
    End Function
#End Region

#Region "vb-function"
    Public Function sqrt(ByVal v As Double) As Double
        Return System.Math.Sqrt(v)
    End Function

    Public Function pi() As Double
        Return 3.141592653589793
    End Function

    Public Function now() As Date
        Return DateAndTime.Now
    End Function
    Public Function today() As Date
        Return DateAndTime.Today
    End Function
    ''' <summary>
    ''' Randomize reseeds from the system timer on every call; Rnd lies in [0, 1) and the product is
    ''' rounded when converted to Integer, so results run from 0 to 100 inclusive.
    ''' </summary>
    Public Function rnd() As Integer
        Randomize()
        Return VBMath.Rnd() * 100
    End Function
    Public Function random() As Integer
        Randomize()
        Return VBMath.Rnd() * 100
    End Function

    Public Function matter() As Matter
        Return mMatter
    End Function

    ''' <summary>
    ''' Strings.Mid counts from 1; the Double arguments are rounded to Integer, and an index below 1
    ''' throws ArgumentException.
    ''' </summary>
    Public Function mid(ByVal str As String, ByVal index As Double) As String
        Return Strings.Mid(str, index)
    End Function
    Public Function mid(ByVal str As String, ByVal index As Double, ByVal len As Double) As String
        Return Strings.Mid(str, index, len)
    End Function

    Public Function len(ByVal str As String) As Double
        Return Strings.Len(str)
    End Function

    Public Function trim(ByVal str As String) As String
        Return Strings.Trim(str)
    End Function

    ''' <summary>
    ''' Both values are evaluated before the call, unlike VB's If operator, so side effects or
    ''' failures in either argument occur whatever cond is.
    ''' </summary>
    Public Function ifn(ByVal cond As Boolean, ByVal TrueValue As Double, ByVal FalseValue As Double) As Double
        If cond Then
            Return TrueValue
        Else
            Return FalseValue
        End If
    End Function

    Public Function ifd(ByVal cond As Boolean, ByVal TrueValue As Date, ByVal FalseValue As Date) As Date
        If cond Then
            Return TrueValue
        Else
            Return FalseValue
        End If
    End Function

    Public Function ifs(ByVal cond As Boolean, ByVal TrueValue As String, ByVal FalseValue As String) As String
        If cond Then
            Return TrueValue
        Else
            Return FalseValue
        End If
    End Function

    Public Function Format(ByVal value As Object, ByVal style As String) As String
        Return Strings.Format(value, style)
    End Function

    Public Function UCase(ByVal value As String) As String
        Return Strings.UCase(value)
    End Function

    Public Function LCase(ByVal value As String) As String
        Return Strings.LCase(value)
    End Function

    ''' <summary>
    ''' len returns 0 for Nothing as well as "", so both give ""; "hELLO" becomes "H" + "ello" =
    ''' "Hello".
    ''' </summary>
    Public Function WCase(ByVal value As String) As String
        If len(value) = 0 Then
            Return ""
        Else
            Return Strings.UCase(value.Substring(0, 1)) + Strings.LCase(value.Substring(1))
        End If
    End Function

    ''' <summary>
    ''' The parts are rounded to Integer, and the Date constructor throws
    ''' ArgumentOutOfRangeException for combinations such as month 13.
    ''' </summary>
    Public Function [Date](ByVal year As Double, ByVal month As Double, ByVal day As Double) As Date
        Dim dte As Date
        dte = New Date(year, month, day)
        Return dte
    End Function

    ''' <summary>
    ''' Rounds toward negative infinity: Int(-2.5) is -3.
    ''' </summary>
    Public Function Int(ByVal value As Double) As Double
        Return Microsoft.VisualBasic.Int(value)
    End Function

    ''' <summary>
    ''' Defaults to round-half-to-even: 2.5 gives 2, 3.5 gives 4.
    ''' </summary>
    Public Function Round(ByVal value As Double) As Double
        Return System.Math.Round(value)
    End Function

#End Region

End Class

''' <summary>
''' Has no members; each rechenFunctionen creates one in its constructor and returns that same
''' instance from matter().
''' </summary>
Public Class Matter

    Public Sub New()

    End Sub

End Class
