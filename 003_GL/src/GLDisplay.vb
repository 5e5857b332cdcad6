' Centres this form over u_Form, or over the screen's working area when u_Form is maximized,
' optionally showing the chkAbbruch checkbox. It stays hidden whenever
' iBSVariable.GLDLLVar.HideGLDisplay is True, which is checked on Load, Shown and Resize.
Partial Public Class GLDisplay

    ''' <summary>
    ''' Must be set before the form loads, because Load reads its WindowState and bounds.
    ''' </summary>
    Public u_Form As Form
    Public u_MitAbbruch As Boolean = False
    ''' <summary>
    ''' Zero or less keeps the designer width. The width is applied before centring, so the centring
    ''' math uses it.
    ''' </summary>
    Public u_FormWidth As Integer = 0

    Dim StartPosX As Integer
    Dim StartPosY As Integer

    Private Sub GLDisplay_Load(sender As Object, e As EventArgs) Handles Me.Load

        If u_MitAbbruch = False Then chkAbbruch.Visible = False

        If u_FormWidth > 0 Then
            Me.Width = u_FormWidth
        End If

        If u_Form.WindowState = FormWindowState.Maximized Then
            StartPosX = CInt(GLModule.kRound(My.Computer.Screen.WorkingArea.Width / 2 - Me.Size.Width / 2, 0))
            StartPosY = CInt(GLModule.kRound(My.Computer.Screen.WorkingArea.Height / 2 - Me.Size.Height / 2, 0))
        Else
            ' Example: u_Form.Left 100, Width 800, this form 400 wide gives 100 + 400 - 200 = 300.
            StartPosX = CInt(GLModule.kRound(u_Form.Left + u_Form.Width / 2 - Me.Size.Width / 2, 0))
            StartPosY = CInt(GLModule.kRound(u_Form.Top + u_Form.Height / 2 - Me.Size.Height / 2, 0))
        End If
        Me.SetDesktopLocation(StartPosX, StartPosY)

        If iBSVariable.GLDLLVar.HideGLDisplay = True Then
            Me.Hide()
        End If
    End Sub

    Private Sub GLDisplay_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cancels every other close, including Close calls, so this window can only be hidden or
        ' disposed; application exit and system shutdown or logoff are let through.
        If e.CloseReason = CloseReason.ApplicationExitCall OrElse e.CloseReason = CloseReason.WindowsShutDown Then Return
        e.Cancel = True
    End Sub

    Private Sub chkAbbruch_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkAbbruch.CheckedChanged
        ' Once checked, the box is hidden so it cannot be unchecked. DoEvents repaints the label
        ' now, even if the caller's thread is busy.
        lblMitteilung.Visible = True
        chkAbbruch.Visible = False
        Application.DoEvents()
    End Sub

    Private Sub GLDisplay_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        ' Showing the form after Load makes it visible again, so it is hidden once more here.
        If iBSVariable.GLDLLVar.HideGLDisplay = True Then
            Me.Hide()
        End If
    End Sub

    Private Sub GLDisplay_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        If iBSVariable.GLDLLVar.HideGLDisplay = True Then
            Me.Hide()
        End If
    End Sub
End Class
