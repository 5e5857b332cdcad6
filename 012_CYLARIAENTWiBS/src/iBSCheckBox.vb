''' <summary>
''' CheckBox with two free text tags that marks the focused box with the active colour.
''' </summary>
<System.Drawing.ToolboxBitmap("d:\dotnet\_icons\IBS2.ico")>
Public Class iBSCheckBox

    Dim m_Merkmal01 As String              ' Allgemeines Merkmal
    Dim m_Merkmal02 As String              ' Allgemeines Merkmal

    ''' <summary>
    ''' Holds the back colour from before Enter so Leave can restore it.
    ''' </summary>
    Dim _ColorBeiEnter As System.Drawing.Color = System.Drawing.Color.Empty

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

    Private Sub iBSCheckBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        ' Füllt das Feld mit der AktivFarbe
        If iBSWCVariable.WCVar.MitAktivFarbe AndAlso iBSWCVariable.WCVar.AktivFarbe <> System.Drawing.Color.Empty Then
            _ColorBeiEnter = Me.BackColor
            Me.BackColor = iBSWCVariable.WCVar.AktivFarbe
        End If
    End Sub

    Private Sub iBSCheckBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        If iBSWCVariable.WCVar.MitAktivFarbe AndAlso iBSWCVariable.WCVar.AktivFarbe <> System.Drawing.Color.Empty Then
            Me.BackColor = _ColorBeiEnter
            _ColorBeiEnter = System.Drawing.Color.Empty
        End If
    End Sub

End Class
