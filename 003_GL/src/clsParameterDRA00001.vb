''' <summary>
''' Holds four Boolean display flags and loads them from a stored settings row for the current user.
''' Lesen resets each flag to its field default, then fetches the row with
''' DBZugriff.GetGLEINSTELL_1ROW and reads keys from its DATEN text with LX_Wert. Call Lesen before
''' reading the properties if saved values are wanted.
''' </summary>
Public Class clsParameterDRA00001
    Private m_Groesse As Boolean = True
    Private m_MitSekunden As Boolean = False
    Private m_Linien As Boolean = True
    Private m_Rahmen As Boolean = True

    Public Sub New()
        Try
        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim fm As New Fehlermeldung(st, ex)
        End Try
    End Sub
    Public Property Groesse() As Boolean
        Get
            Return m_Groesse
        End Get
        Set(value As Boolean)
            m_Groesse = value
        End Set
    End Property
    Public Property MitSekunden() As Boolean
        Get
            Return m_MitSekunden
        End Get
        Set(value As Boolean)
            m_MitSekunden = value
        End Set
    End Property
    Public Property Linien() As Boolean
        Get
            Return m_Linien
        End Get
        Set(value As Boolean)
            m_Linien = value
        End Set
    End Property
    Public Property Rahmen() As Boolean
        Get
            Return m_Rahmen
        End Get
        Set(value As Boolean)
            m_Rahmen = value
        End Set
    End Property
    Public Function Lesen() As Boolean
        Try
            ' Resetting first keeps values from an earlier Lesen call from surviving when the row
            ' or a key is now absent.
            Groesse = True
            MitSekunden = False
            Linien = True
            Rahmen = True

            Dim rowGLEinstell As DataRow
            rowGLEinstell = DBZugriff.GetGLEINSTELL_1ROW(0, "GLPGMEINST", "DRA00001", iBSVariable.GLDLLVar.Benutzer)
            ' With no row, all flags keep their defaults and Lesen still returns True.
            If Not rowGLEinstell Is Nothing Then
                ' The fallback "JA" means a missing key leaves the flag True; only a value equal
                ' to "NEIN" clears it.
                If LX_Wert(rowGLEinstell("DATEN").ToString, "DRA00001_GROESSE", "JA") = "NEIN" Then
                    Groesse = False
                End If
                ' The fallback is "NEIN" here, so only a stored "JA" turns seconds on.
                If LX_Wert(rowGLEinstell("DATEN").ToString, "DRA00001_MITSEKUNDEN", "NEIN") = "JA" Then
                    MitSekunden = True
                End If
                If LX_Wert(rowGLEinstell("DATEN").ToString, "DRA00002_LINIEN", "JA") = "NEIN" Then
                    Linien = False
                End If
                If LX_Wert(rowGLEinstell("DATEN").ToString, "DRA00002_RAHMEN", "JA") = "NEIN" Then
                    Rahmen = False
                End If
            End If
            Return True
        Catch ex As Exception
            ' On failure, flags set before the exception keep their new values and False is
            ' returned.
            Dim st As New Diagnostics.StackTrace()
            Dim fm As New Fehlermeldung(st, ex)
            Return False
        End Try
    End Function

End Class
