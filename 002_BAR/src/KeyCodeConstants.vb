''' <summary>
''' Key codes of the KeyDown handlers, compared with KeyEventArgs.KeyValue or KeyCode: the VB6
''' names (vbKey...) and the iBS names (iBS_KEY_...).
''' </summary>
Public Module KeyCodeConstants

    ''' <summary>
    ''' Where the two name sets overlap they hold the same Keys value. For example, Keys.Enter
    ''' equals Keys.Return, so iBS_KEY_ENTER and vbKeyReturn compare alike.
    ''' </summary>
    Public Const vbKeyReturn As Integer = Keys.Return
    Public Const vbKeyTab As Integer = Keys.Tab
    Public Const vbKeyEscape As Integer = Keys.Escape
    Public Const vbKeySpace As Integer = Keys.Space
    Public Const vbKeyPageUp As Integer = Keys.PageUp
    Public Const vbKeyPageDown As Integer = Keys.PageDown
    Public Const vbKeyEnd As Integer = Keys.End
    Public Const vbKeyHome As Integer = Keys.Home
    Public Const vbKeyLeft As Integer = Keys.Left
    Public Const vbKeyUp As Integer = Keys.Up
    Public Const vbKeyRight As Integer = Keys.Right
    Public Const vbKeyDown As Integer = Keys.Down
    Public Const vbKeyF7 As Integer = Keys.F7
    Public Const vbKeyF16 As Integer = Keys.F16

    ''' <summary>
    ''' iBS_KEY_TAB, iBS_KEY_ESC, iBS_KEY_POS_1, iBS_KEY_BILD_DN, the arrow names and iBS_KEY_F7
    ''' equal their vbKey counterparts, so a handler may test either name.
    ''' </summary>
    Public Const iBS_KEY_ENTER As Integer = Keys.Enter
    Public Const iBS_KEY_TAB As Integer = Keys.Tab
    Public Const iBS_KEY_ESC As Integer = Keys.Escape
    ''' <summary>
    ''' Delete and F6 have only an iBS name, and Space, PageUp, End, Up and F16 have only a vbKey
    ''' name.
    ''' </summary>
    Public Const iBS_KEY_DEL As Integer = Keys.Delete
    Public Const iBS_KEY_POS_1 As Integer = Keys.Home
    Public Const iBS_KEY_BILD_DN As Integer = Keys.PageDown
    Public Const iBS_KEY_PFEIL_NACH_LINKS As Integer = Keys.Left
    Public Const iBS_KEY_PFEIL_NACH_RECHTS As Integer = Keys.Right
    Public Const iBS_KEY_PFEIL_NACH_UNTEN As Integer = Keys.Down
    Public Const iBS_KEY_F6 As Integer = Keys.F6
    Public Const iBS_KEY_F7 As Integer = Keys.F7

End Module
