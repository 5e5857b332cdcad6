''' <summary>
''' Last mouse event of a grid (BAR_Global.UG_MOUSE_LAST); for now any object type.
''' </summary>
Public Class iBSMouseEventHeader
End Class
