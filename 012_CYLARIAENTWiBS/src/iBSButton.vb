''' <summary>
''' Button of the screens. A click already performed while the mouse button is pressed on it (the print
''' screens' MouseDown handlers click it) raises no second Click when the mouse button is let go: on Windows
''' the windows that such a click opens take the focus, and the press ends without a click.
''' </summary>
<System.Drawing.ToolboxBitmap("d:\dotnet\_icons\IBS2.ico")>
Public Class iBSButton

    ''' <summary>Clicked since the mouse button was last pressed on it.</summary>
    Private geklickt As Boolean
    ''' <summary>The mouse button is being let go.</summary>
    Private loslassen As Boolean

    Protected Overrides Sub OnMouseDown(ByVal mevent As System.Windows.Forms.MouseEventArgs)
        geklickt = False
        MyBase.OnMouseDown(mevent)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal mevent As System.Windows.Forms.MouseEventArgs)
        loslassen = True
        Try
            MyBase.OnMouseUp(mevent)
        Finally
            loslassen = False
        End Try
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        If loslassen AndAlso geklickt Then Return
        geklickt = True
        MyBase.OnClick(e)
    End Sub

End Class
