''' <summary>
''' Declares the class with a toolbox icon and no members of its own.
''' </summary>
<System.Drawing.ToolboxBitmap("d:\dotnet\_icons\IBS2.ico")>
Public Class iBSListView
End Class
