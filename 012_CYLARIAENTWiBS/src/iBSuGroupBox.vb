' Adds stored iBS string and flag properties to its base control. The class has no event handlers,
' so it reacts neither to focus nor to WCVar; its properties only carry values that other code can
' set and read.
Imports System.ComponentModel

<ToolboxBitmap("d:\dotnet\_icons\IBS2.ico")> _
Public Class iBSuGroupBox

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' This help string has no DefaultValue and starts as Nothing; the class stores it but never
    ''' reads it.
    ''' </summary>
    <Category("iBS")> _
        <Description("Hilfe_Merkmal")> _
       Public Property iBSHilfe_Einsprung() As String
        Get
            Return m_Hilfe_Einsprung
        End Get
        Set(ByVal value As String)
            m_Hilfe_Einsprung = value
        End Set
    End Property

    Private m_Hilfe_Einsprung As String

    ''' <summary>
    ''' Free string grouped under iBS; DefaultValue("") keeps an empty value out of the form code.
    ''' </summary>
    <Category("iBS")> _
        <DefaultValue("")> _
        <Description("Merkmal01 zur freien Verwednung")> _
        Public Property iBSMerkmal01() As String
        Get
            Return m_Merkmal01
        End Get
        Set(ByVal value As String)
            m_Merkmal01 = value
        End Set
    End Property

    Private m_Merkmal01 As String

    <Category("iBS")> _
        <DefaultValue("")> _
        <Description("Merkmal02 zur freien Verwednung")> _
        Public Property iBSMerkmal02() As String
        Get
            Return m_Merkmal02
        End Get
        Set(ByVal value As String)
            m_Merkmal02 = value
        End Set
    End Property

    Private m_Merkmal02 As String

    ''' <summary>
    ''' Flag kept for callers; DefaultValue(False) matches the field's starting value.
    ''' </summary>
    <Category("iBS")> _
    <DefaultValue(False)> _
    <Description("Kann über dieses Feld gesucht werden")> _
    Public Property iBSSuchFeld() As Boolean
        Get
            Return m_SuchFeld
        End Get
        Set(ByVal value As Boolean)
            m_SuchFeld = value
        End Set
    End Property
    Private m_SuchFeld As Boolean

End Class
