Option Strict On
Option Explicit On

''' <summary>
''' BAR's message texts (ASK dialogs) from BARLng.resx, by their number.
''' </summary>
Friend Class BARLng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If resourceMan Is Nothing Then
                resourceMan = New Global.System.Resources.ResourceManager("BAR.BARLng", GetType(BARLng).Assembly)
            End If
            Return resourceMan
        End Get
    End Property

    Friend Shared ReadOnly Property ASK64() As String
        Get
            Return ResourceManager.GetString("ASK64")
        End Get
    End Property

    Friend Shared ReadOnly Property ASK115() As String
        Get
            Return ResourceManager.GetString("ASK115")
        End Get
    End Property

    Friend Shared ReadOnly Property ASK116() As String
        Get
            Return ResourceManager.GetString("ASK116")
        End Get
    End Property

End Class
