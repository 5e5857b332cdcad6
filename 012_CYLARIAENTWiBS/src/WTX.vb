''' <summary>
''' Key codes for KeyDown handlers, compared with KeyEventArgs.KeyValue.
''' </summary>
Public Class WTX

    ''' <summary>
    ''' Each value equals its System.Windows.Forms.Keys namesake, so KeyEventArgs.KeyValue compares
    ''' directly.
    ''' </summary>
    Public Enum EKey
        Enter = System.Windows.Forms.Keys.Enter
        PageDown = System.Windows.Forms.Keys.PageDown
        ''' <summary>
        ''' Bracketed because End is a Visual Basic keyword.
        ''' </summary>
        [End] = System.Windows.Forms.Keys.End
        Home = System.Windows.Forms.Keys.Home
        Left = System.Windows.Forms.Keys.Left
        Up = System.Windows.Forms.Keys.Up
        Right = System.Windows.Forms.Keys.Right
        Down = System.Windows.Forms.Keys.Down
        Delete = System.Windows.Forms.Keys.Delete
    End Enum

End Class
