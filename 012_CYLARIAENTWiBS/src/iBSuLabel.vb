''' <summary>
''' Adds nothing to its base control except calling InitializeComponent in the constructor.
''' </summary>
<ToolboxBitmap("d:\dotnet\_icons\IBS2.ico")> _
Public Class iBSuLabel

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
