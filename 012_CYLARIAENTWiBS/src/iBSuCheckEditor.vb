' Adds a focus highlight and four designer-visible settings to a check editor control. On Enter
' the control saves its background color in _ColorBeiEnter and switches to the shared AktivFarbe
' from iBSWCVariable.WCVar. On Leave it puts the saved color back. Both handlers test the same
' three conditions: OhneAktivFarbe is off, the shared MitAktivFarbe is on, and a shared AktivFarbe
' is set. This class only stores and returns the iBSMerkmal and iBSSuchFeld values.
Imports Infragistics.Win.UltraWinEditors

<ToolboxBitmap("d:\dotnet\_icons\IBS2.ico")>
Partial Public Class iBSuCheckEditor

    ''' <summary>
    ''' Holds the background color saved on Enter so Leave can restore it; it is reset to
    ''' Color.Empty after the restore.
    ''' </summary>
    Dim _ColorBeiEnter As Color = Color.Empty

    Dim m_Merkmal01 As String
    Dim m_Merkmal02 As String
    Dim m_SuchFeld As Boolean
    Dim m_OhneAktivFarbe As Boolean

    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.ComponentModel.Description("Merkmal01 zur freien Verwednung")> _
<System.ComponentModel.Category("iBS")> _
<System.ComponentModel.DefaultValue("")> _
    Public Property iBSMerkmal01() As String
        Get
            Return m_Merkmal01
        End Get
        Set(ByVal value As String)
            m_Merkmal01 = value
        End Set
    End Property

    <System.ComponentModel.Description("Merkmal02 zur freien Verwednung")> _
<System.ComponentModel.Category("iBS")> _
<System.ComponentModel.DefaultValue("")> _
    Public Property iBSMerkmal02() As String
        Get
            Return m_Merkmal02
        End Get
        Set(ByVal value As String)
            m_Merkmal02 = value
        End Set
    End Property

    <System.ComponentModel.Description("Kann über dieses Feld gesucht werden")> _
<System.ComponentModel.Category("iBS")> _
<System.ComponentModel.DefaultValue(False)> _
    Public Property iBSSuchFeld() As Boolean
        Get
            Return m_SuchFeld
        End Get
        Set(ByVal value As Boolean)
            m_SuchFeld = value
        End Set
    End Property

    <System.ComponentModel.Description("Aktiv-Farbe bei diesem Feld nicht verwenden")> _
<System.ComponentModel.Category("iBS")> _
<System.ComponentModel.DefaultValue(False)> _
    Public Property OhneAktivFarbe() As Boolean
        Get
            Return m_OhneAktivFarbe
        End Get
        Set(ByVal value As Boolean)
            m_OhneAktivFarbe = value
        End Set
    End Property

    Private Sub iBSuCheckEditor_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        If Not OhneAktivFarbe AndAlso iBSWCVariable.WCVar.MitAktivFarbe AndAlso iBSWCVariable.WCVar.AktivFarbe <> Color.Empty Then
            ' Saving before overwriting lets Leave restore the exact earlier color: a White
            ' background becomes AktivFarbe on Enter and White again on Leave.
            _ColorBeiEnter = Appearance.BackColor
            Appearance.BackColor = iBSWCVariable.WCVar.AktivFarbe
        End If
    End Sub

    Private Sub iBSuCheckEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        ' The conditions are read again here, so the saved color comes back only when all three
        ' still hold at Leave.
        If Not OhneAktivFarbe AndAlso iBSWCVariable.WCVar.MitAktivFarbe AndAlso iBSWCVariable.WCVar.AktivFarbe <> Color.Empty Then
            Appearance.BackColor = _ColorBeiEnter
            _ColorBeiEnter = Color.Empty
        End If
    End Sub
End Class
