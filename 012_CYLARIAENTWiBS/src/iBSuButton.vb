''' <summary>
''' Gives a control a help entry string, two free-use strings and a searchable flag, all plain
''' designer properties in the iBS category, each over its own backing field.
''' </summary>
<System.Drawing.ToolboxBitmap("d:\dotnet\_icons\IBS2.ico")>
Public Class iBSuButton

    Dim m_Merkmal01 As String              ' Allgemeines Merkmal
    Dim m_Merkmal02 As String              ' Allgemeines Merkmal
    Dim m_Hilfe_Einsprung As String        ' Allgemeines Merkmal
    Dim m_SuchFeld As Boolean              ' kann über dieses Feld gesucht werden

    ''' <summary>
    ''' Unlike the two free-use strings, this property has no DefaultValue attribute, so the
    ''' designer has no stated default to compare it against.
    ''' </summary>
    <System.ComponentModel.Description("Hilfe_Merkmal"), _
     System.ComponentModel.Category("iBS")> _
    Public Property iBSHilfe_Einsprung() As String
        Get
            iBSHilfe_Einsprung = m_Hilfe_Einsprung
        End Get
        Set(ByVal value As String)
            m_Hilfe_Einsprung = value
        End Set
    End Property

    ''' <summary>
    ''' The designer default is an empty string; the value means nothing to this class itself.
    ''' </summary>
    <System.ComponentModel.Description("Merkmal01 zur freien Verwednung"),
     System.ComponentModel.Category("iBS"),
     System.ComponentModel.DefaultValue("")>
    Public Property iBSMerkmal01() As String
        Get
            iBSMerkmal01 = m_Merkmal01
        End Get
        Set(ByVal value As String)
            m_Merkmal01 = value
        End Set
    End Property

    <System.ComponentModel.Description("Merkmal02 zur freien Verwednung"),
     System.ComponentModel.Category("iBS"),
     System.ComponentModel.DefaultValue("")>
    Public Property iBSMerkmal02() As String
        Get
            iBSMerkmal02 = m_Merkmal02
        End Get
        Set(ByVal value As String)
            m_Merkmal02 = value
        End Set
    End Property

    ''' <summary>
    ''' Only stores the flag; acting on it is left to callers.
    ''' </summary>
    <System.ComponentModel.Description("Kann über dieses Feld gesucht werden"),
     System.ComponentModel.Category("iBS"),
     System.ComponentModel.DefaultValue(False)>
    Public Property iBSSuchFeld() As Boolean
        Get
            iBSSuchFeld = m_SuchFeld
        End Get
        Set(ByVal value As Boolean)
            m_SuchFeld = value
        End Set
    End Property
End Class
