' Adds iBS properties, a focus highlight and optional select-all to its base control. Enter saves
' Appearance.BackColor and paints WCVar.AktivFarbe, and Leave puts the saved color back; both need
' OhneAktivFarbe False, MitAktivFarbe True and AktivFarbe other than Color.Empty. GotFocus follows
' Enter when focus comes by keyboard or mouse; it selects all text if iBSAutoSelect is on and
' always clears iBSSMOD_ok. The remaining properties only store values for other code.
Imports System.ComponentModel

<ToolboxBitmap("d:\dotnet\_icons\IBS2.ico")> _
Public Class iBSuTextEditor
    ''' <summary>
    ''' Color that Enter replaces, kept until Leave restores it; it is Color.Empty outside a
    ''' highlight.
    ''' </summary>
    Private _ColorBeiEnter As Color = Color.Empty

    Public Sub New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Without a DefaultValue attribute, the designer serializes this flag whatever its value.
    ''' GotFocus reads it.
    ''' </summary>
    <Category("iBS")> _
    <Description("Text automatisch selecktieren")> _
    Public Property iBSAutoSelect() As Boolean
        Get
            Return m_AutoSelect
        End Get
        Set(ByVal value As Boolean)
            m_AutoSelect = value
        End Set
    End Property

    Private m_AutoSelect As Boolean

    ''' <summary>
    ''' Browsable(False) hides this number from the designer; it starts at 0, and this class never
    ''' changes it.
    ''' </summary>
    <Browsable(False)> _
    <Description("Fehler-Nr.")> _
    Public Property iBSFNr() As Int32
        Get
            Return m_FNr
        End Get
        Set(ByVal value As Int32)
            m_FNr = value
        End Set
    End Property

    Private m_FNr As Int32

    ''' <summary>
    ''' Free string grouped under iBS; the class stores and returns it and nothing more.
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
    ''' Flag for outside code; DefaultValue(False) matches the field's initial value.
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
    ''' Hidden runtime string that starts as Nothing; it is only stored here.
    ''' </summary>
    <Browsable(False)> _
      <Description("Prüfstatus des Feldes")> _
      Public Property iBSPruefStatus() As String
        Get
            Return m_PruefStatus
        End Get
        Set(ByVal value As String)
            m_PruefStatus = value
        End Set
    End Property

    Private m_PruefStatus As String

    ''' <summary>
    ''' Hidden flag that GotFocus resets to False; nothing in this class sets it True.
    ''' </summary>
    <Browsable(False)> _
    <Description("Ist StartModifikation bereits geschehen")> _
    Public Property iBSSMOD_ok() As Boolean
        Get
            Return m_SMOD_ok
        End Get
        Set(ByVal value As Boolean)
            m_SMOD_ok = value
        End Set
    End Property
    Private m_SMOD_ok As Boolean

    ''' <summary>
    ''' When True, this text field keeps its own BackColor while focused, whatever WCVar holds.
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
    ''' Example: BackColor White and AktivFarbe Yellow → White goes into _ColorBeiEnter and the
    ''' field turns Yellow. With AktivFarbe Color.Empty, as after InitWCVar, nothing changes.
    ''' </summary>
    Private Sub iBSuTextEditor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        If OhneAktivFarbe = False Then
            If WCVar.MitAktivFarbe Then
                If WCVar.AktivFarbe <> System.Drawing.Color.Empty Then
                    _ColorBeiEnter = Me.Appearance.BackColor
                    Me.Appearance.BackColor = WCVar.AktivFarbe
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' If iBSAutoSelect is on, the base SelectAll selects the whole text, so typing replaces it.
    ''' </summary>
    Private Sub iBSuTextEditor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        If iBSAutoSelect Then
            Me.SelectAll()
        End If
        ' This runs on every focus gain, independent of iBSAutoSelect.
        iBSSMOD_ok = False
    End Sub

    ''' <summary>
    ''' Reverses Enter when the same checks hold: BackColor goes back to the saved White and
    ''' _ColorBeiEnter to Color.Empty.
    ''' </summary>
    Private Sub iBSuTextEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        If OhneAktivFarbe = False Then
            If WCVar.MitAktivFarbe Then
                If WCVar.AktivFarbe <> System.Drawing.Color.Empty Then
                    Me.Appearance.BackColor = _ColorBeiEnter
                    _ColorBeiEnter = System.Drawing.Color.Empty
                End If
            End If
        End If
    End Sub

End Class
