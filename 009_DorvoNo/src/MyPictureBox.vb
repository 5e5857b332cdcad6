' Makes a PictureBox that can draw a border around its client area and that takes files dragged
' from the Windows shell. The constructor registers the control as an application-wide message
' filter and tells the shell it accepts drops, so PreFilterMessage sees WM_DROPFILES before the
' window does. Each dropped path is passed to HandleDroppedFiles, which raises FileDropped. The
' border properties only store values that OnPaint reads on the next repaint.
Imports System.Runtime.InteropServices
Imports System.Text

Public Class MyPictureBox
    Inherits PictureBox 'erbe eigenschaften von picturebox
    Implements IMessageFilter 'nutze als interface IMES

    ''' <summary>
    ''' Set on each click to the sender's position and size within its parent.
    ''' </summary>
    Private ControlClipAngle As Rectangle
    ''' <summary>
    ''' Only the BorderStyle getter returns this; OnPaint draws the four per-side fields.
    ''' </summary>
    Private Border_Style As ButtonBorderStyle = ButtonBorderStyle.Solid
    Private Border_Style_Left As ButtonBorderStyle = ButtonBorderStyle.Solid
    Private Border_Style_Right As ButtonBorderStyle = ButtonBorderStyle.Solid
    Private Border_Style_Top As ButtonBorderStyle = ButtonBorderStyle.Solid
    Private Border_Style_Bottom As ButtonBorderStyle = ButtonBorderStyle.Solid
    Private Border_Color As Color = Color.Black 'defaultvariable schwarz
    Private Border_Pixel As Integer = 1 'wie breit
    Private With_Border As Boolean = False
    ''' <summary>
    ''' The base draws the image first, so the border is painted over its edge pixels. Nothing is
    ''' drawn unless WithBorder is on and BorderPixel is above zero.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        Dim myRectangle As Rectangle = pe.ClipRectangle
        myRectangle = pe.ClipRectangle
        MyBase.OnPaint(pe)
        If BorderPixel > 0 And With_Border = True Then
            ControlPaint.DrawBorder(pe.Graphics, Me.ClientRectangle, _
            Border_Color, BorderPixel, Border_Style_Left, _
            Border_Color, BorderPixel, Border_Style_Top, _
            Border_Color, BorderPixel, Border_Style_Right, _
            Border_Color, BorderPixel, Border_Style_Bottom)
        End If
    End Sub

    Private Sub myPictureBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        ControlClipAngle.Y = sender.Top
        ControlClipAngle.X = sender.Left
        ControlClipAngle.Width = sender.Width
        ControlClipAngle.Height = sender.Height
    End Sub

    ''' <summary>
    ''' Reading Me.Handle here creates the window handle so DragAcceptFiles can register it. The
    ''' filter sees every message in the application's loop, not only this control's.
    ''' </summary>
    Public Sub New()
        Application.AddMessageFilter(Me)
        DragAcceptFiles(Me.Handle, True)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
    End Sub

    Public Event FileDropped(ByVal File As String, ByRef MySelf As Object)

    Const WM_DROPFILES As Integer = &H233
    Const WM_SYSCOMMAND As Integer = &H112
    Const SC_MINIMIZE As Integer = &HF020
    Const SC_MAXIMIZE As Integer = &HF030
    Const SC_RESTORE As Integer = &HF120
    'Wir brauchen eine Bibliothek, damit Windows das Drop-Vorgang anmeldet
    Private Declare Function DragAcceptFiles Lib "shell32.dll" (ByVal hwnd As IntPtr, ByVal accept As Boolean) As Long
    '    Wenn die Dateien auf unser Control abgelegt werden, wird eine Windowsnachricht dorthin gesendet
    Private Declare Function DragQueryFile Lib "shell32.dll" (ByVal hdrop As IntPtr, _
ByVal ifile As Integer, ByVal fname As System.Text.StringBuilder, ByVal fnsize As Integer) As Integer
    ' Löschen des Windowshandle:
    Private Declare Sub DragFinish Lib "Shell32.dll" (ByVal hdrop As IntPtr)

    ''' <summary>
    ''' Because of On Error Resume Next, a failing step is skipped and the method goes on to the
    ''' next one.
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        On Error Resume Next
        ' A drop on another window does not match this handle and falls through to Return False,
        ' so it is dispatched as usual.
        If m.Msg = WM_DROPFILES AndAlso m.HWnd = Me.Handle Then    'Windows Message für Dragdrop? Jupp  
            Dim numFiles As Integer

            ' An index of -1 makes DragQueryFile return the number of dropped files instead of a
            ' name.
            numFiles = DragQueryFile(m.WParam, -1, Nothing, 0)

            Dim i As Integer
            For i = 0 To numFiles - 1 ' Loop through each file 
                Dim filename As New System.Text.StringBuilder(256)
                ' The buffer holds 256 characters including the terminator, so a longer path comes
                ' back cut short.
                DragQueryFile(m.WParam, i, filename, 256) ' Load philename string 
                Call HandleDroppedFiles(filename.ToString) ' call file handler 
            Next
            ' The drop handle is released only after all names are read. Returning True keeps the
            ' message from reaching the window.
            DragFinish(m.WParam)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Only paths that are not empty and contain a backslash raise the event. For example,
    ''' "C:\a.png" passes and "a.png" is ignored.
    ''' </summary>
    Public Sub HandleDroppedFiles(ByVal file As String)
        On Error Resume Next
        If file.Length > 0 Then 'Wir haben den Pfad zu einer Datei 
            If InStr(file, "\") > 0 Then 'Ist es eine Datei?

                If Err.Number = 0 Then
                    RaiseEvent FileDropped(file, CType(Me, Object)) 'wir geben den Namen als Ereigniss an ein MyPictureBox-Control mit, welches später damit eine Aktion auslöst.

                End If
            End If
        End If
        ' Clearing Err means no error from this method is left visible to the caller.
        Err.Clear()

    End Sub
    Public Property WithBorder() As Boolean
        Get
            Return With_Border
        End Get
        Set(ByVal value As Boolean)
            With_Border = value
        End Set
    End Property


    ''' <summary>
    ''' The setter does no range check; zero or a negative value stops OnPaint from drawing.
    ''' </summary>
    Public Property BorderPixel() As Integer
        Get
            Return Border_Pixel
        End Get
        Set(ByVal value As Integer)
            Border_Pixel = value
        End Set
    End Property
    Public Property BorderColor() As Color
        Get
            Return Border_Color
        End Get
        Set(ByVal value As Color)
            Border_Color = value
        End Set
    End Property
    ''' <summary>
    ''' Setting this applies the style to all four sides. None turns the border off; any other style
    ''' turns it on and raises a width of 0 to 1.
    ''' </summary>
    Public Property BorderStyle() As System.Windows.Forms.ButtonBorderStyle
        Get
            Return Border_Style
        End Get
        Set(ByVal value As System.Windows.Forms.ButtonBorderStyle)
            Border_Style = value
            Border_Style_Left = value
            Border_Style_Right = value
            Border_Style_Top = value
            Border_Style_Bottom = value
            If value = ButtonBorderStyle.None Then
                With_Border = False
            Else
                With_Border = True
                If Border_Pixel < 1 Then Border_Pixel = 1
            End If

        End Set
    End Property


End Class
