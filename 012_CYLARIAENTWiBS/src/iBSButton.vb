''' <summary>
''' Plain Button subclass that adds no members of its own.
''' </summary>
<System.Drawing.ToolboxBitmap("d:\dotnet\_icons\IBS2.ico")>
Public Class iBSButton
End Class
