''' <summary>
''' ComboBox with a search flag that marks the focused box with the active colour.
''' </summary>
<System.Drawing.ToolboxBitmap("d:\dotnet\_icons\IBS2.ico")>
Public Class iBSComboBox

    Dim m_SuchFeld As Boolean              ' kann über dieses Feld gesucht werden

    ''' <summary>
    ''' Holds the back colour from before Enter so Leave can restore it.
    ''' </summary>
    Dim _ColorBeiEnter As System.Drawing.Color = System.Drawing.Color.Empty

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

    Private Sub iBSComboBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        ' Füllt das Feld mit der AktivFarbe
        If iBSWCVariable.WCVar.MitAktivFarbe AndAlso iBSWCVariable.WCVar.AktivFarbe <> System.Drawing.Color.Empty Then
            _ColorBeiEnter = Me.BackColor
            Me.BackColor = iBSWCVariable.WCVar.AktivFarbe
        End If
    End Sub

    Private Sub iBSComboBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        If iBSWCVariable.WCVar.MitAktivFarbe AndAlso iBSWCVariable.WCVar.AktivFarbe <> System.Drawing.Color.Empty Then
            Me.BackColor = _ColorBeiEnter
            _ColorBeiEnter = System.Drawing.Color.Empty
        End If
    End Sub

End Class
