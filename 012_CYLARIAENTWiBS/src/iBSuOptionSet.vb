Imports System.ComponentModel

<ToolboxBitmap("d:\dotnet\_icons\IBS2.ico")> _
Public Class iBSuOptionSet
    ''' <summary>
    ''' Saved background for the duration of a highlight; it is set back to Color.Empty on Leave.
    ''' </summary>
    Private _ColorBeiEnter As Color = Color.Empty

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Help string that starts as Nothing and has no DefaultValue; the class stores it without
    ''' using it.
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
    ''' Free string in the iBS category; DefaultValue("") keeps an empty value out of the form code.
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
    ''' Stored flag with no behavior in this class; DefaultValue(False) matches the field's start
    ''' value.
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

    ''' <summary>
    ''' When True, Enter and Leave skip this instance entirely, whatever WCVar holds.
    ''' </summary>
    <Category("iBS")> _
   <DefaultValue(False)> _
   <Description("Aktiv-Farbe bei diesem Feld nicht verwenden")> _
   Public Property OhneAktivFarbe() As Boolean
        Get
            Return m_OhneAktivFarbe
        End Get
        Set(ByVal value As Boolean)
            m_OhneAktivFarbe = value
        End Set
    End Property
    Private m_OhneAktivFarbe As Boolean

    ''' <summary>
    ''' Example: BackColor Control and AktivFarbe Yellow → Control is stored and Yellow shown. If
    ''' MitAktivFarbe is False, the color stays Control.
    ''' </summary>
    Private Sub iBSuOptionSet_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        If OhneAktivFarbe = False Then
            If WCVar.MitAktivFarbe Then
                If WCVar.AktivFarbe <> Color.Empty Then
                    _ColorBeiEnter = Me.Appearance.BackColor
                    Me.Appearance.BackColor = WCVar.AktivFarbe
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same three tests as Enter to decide whether to restore, then resets the saved color
    ''' to Color.Empty.
    ''' </summary>
    Private Sub iBSuOptionSet_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        If OhneAktivFarbe = False Then
            If WCVar.MitAktivFarbe Then
                If WCVar.AktivFarbe <> Color.Empty Then
                    Me.Appearance.BackColor = _ColorBeiEnter
                    _ColorBeiEnter = Color.Empty
                End If
            End If
        End If
    End Sub
End Class
