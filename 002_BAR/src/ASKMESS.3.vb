' Lets the user pick one of six choices. Clicking one of the controls F1 to F6 stores its number,
' 1 to 6, in DollarStatus and hands over to L_ENDE, which finishes and closes the form. Each of
' the six controls has the same set of handlers. Mouse-over and keyboard focus highlight a control
' after B_INI has reset all six to the plain colour FTAbi, and leaving the control undoes the
' highlight. The hover font FTAfHover is created once and shared by all six controls. L_ENDE sets
' beenden_ok and Gutschrift_300 before closing and can shrink the window first, while L_SCHRIST
' switches the form's direct child controls between bold and regular 8-point type.
Partial Public Class ASKMESS
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''' <summary>
    ''' Bold 8-point hover font built from FTAfx on the first MouseEnter of any of the six controls
    ''' and reused after that, so repeated hovering does not create a new Font each time.
    ''' </summary>
    Private FTAfHover As Font
#End Region

#Region "FORM_ Ereignisse"

#Region "F1"
    ''' <summary>
    ''' Paint runs on every repaint, so the F1Merker flag lets F1 take focus only on the first paint
    ''' that sees it False; without the flag, each redraw would pull focus back to F1 from wherever
    ''' the user had moved it.
    ''' </summary>
    Private Sub ASKMESS_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If F1Merker Then Exit Sub
        F1.Focus()
        F1Merker = True
    End Sub
    Private Sub F1_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F1.MouseEnter
        ' Resets all six controls first, so the control highlighted earlier by mouse or keyboard
        ' loses its highlight and only this one stands out.
        B_INI()
        F1.Appearance.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New Font(FTAfx, 8, FontStyle.Bold)
        F1.Font = FTAfHover
        ' Moving focus here can raise F1_Enter, which repeats the reset and turns on bold in the
        ' appearance, so mouse and keyboard highlighting end in the same colour.
        F1.Focus()
    End Sub
    Private Sub F1_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F1.MouseLeave
        F1.Appearance.ForeColor = FTAbi
        F1.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        ' Focus is not moved here, so F1 can keep the focus while it is drawn in the plain style;
        ' F1_Enter does not run again until focus leaves and comes back.
        F1.Font = FTAf0

    End Sub
    Private Sub F1_Enter(sender As System.Object, e As System.EventArgs) Handles F1.Enter
        ' Keyboard counterpart of F1_MouseEnter: it does the same reset, but it highlights through
        ' Appearance bold instead of swapping in FTAfHover.
        B_INI()
        F1.Appearance.ForeColor = FTAbs
        F1.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
    End Sub
    Private Sub F1_Leave(sender As System.Object, e As System.EventArgs) Handles F1.Leave
        F1.Appearance.ForeColor = FTAbi
        F1.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
    End Sub
    Private Sub F1_Click(sender As System.Object, e As System.EventArgs) Handles F1.Click
        F1.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        F1.Appearance.ForeColor = FFarbe
        ' Refresh forces the click colour FFarbe to be painted at once, and the 100 ms sleep keeps
        ' it on screen before L_ENDE closes the form; the sleep blocks the UI thread, so without
        ' the Refresh the change would not be drawn.
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        ' DollarStatus is the only value that tells the six clicks apart: F1 to F6 write 1 to 6
        ' here before L_ENDE runs.
        DollarStatus = 1
        L_ENDE()
    End Sub
#End Region

#Region "F2"
    ''' <summary>
    ''' F2 to F6 repeat the F1 handlers line for line and differ only in the control they touch and
    ''' the number stored on click, so a change to one set usually has to be made in all six.
    ''' </summary>
    Private Sub F2_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F2.MouseEnter
        B_INI()
        F2.Appearance.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New Font(FTAfx, 8, FontStyle.Bold)
        F2.Font = FTAfHover
        F2.Focus()
    End Sub
    Private Sub F2_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F2.MouseLeave
        F2.Appearance.ForeColor = FTAbi
        F2.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        F2.Font = FTAf0
    End Sub
    Private Sub F2_Enter(sender As System.Object, e As System.EventArgs) Handles F2.Enter
        B_INI()
        F2.Appearance.ForeColor = FTAbs
        F2.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
    End Sub
    Private Sub F2_Leave(sender As System.Object, e As System.EventArgs) Handles F2.Leave
        F2.Appearance.ForeColor = FTAbi
        F2.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
    End Sub
    Private Sub F2_Click(sender As System.Object, e As System.EventArgs) Handles F2.Click
        F2.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        F2.Appearance.ForeColor = FFarbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        DollarStatus = 2
        L_ENDE()
    End Sub
#End Region

#Region "F3"
    Private Sub F3_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F3.MouseEnter
        B_INI()
        F3.Appearance.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New Font(FTAfx, 8, FontStyle.Bold)
        F3.Font = FTAfHover
        F3.Focus()
    End Sub
    Private Sub F3_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F3.MouseLeave
        F3.Appearance.ForeColor = FTAbi
        F3.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        F3.Font = FTAf0
    End Sub
    Private Sub F3_Enter(sender As System.Object, e As System.EventArgs) Handles F3.Enter
        B_INI()
        F3.Appearance.ForeColor = FTAbs
        F3.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
    End Sub
    Private Sub F3_Leave(sender As System.Object, e As System.EventArgs) Handles F3.Leave
        F3.Appearance.ForeColor = FTAbi
        F3.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
    End Sub
    Private Sub F3_Click(sender As System.Object, e As System.EventArgs) Handles F3.Click
        F3.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        F3.Appearance.ForeColor = FFarbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        DollarStatus = 3
        L_ENDE()
    End Sub
#End Region

#Region "F4"
    Private Sub F4_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F4.MouseEnter
        B_INI()
        F4.Appearance.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New Font(FTAfx, 8, FontStyle.Bold)
        F4.Font = FTAfHover
        F4.Focus()
    End Sub
    Private Sub F4_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F4.MouseLeave
        F4.Appearance.ForeColor = FTAbi
        F4.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        F4.Font = FTAf0
    End Sub
    Private Sub F4_Enter(sender As System.Object, e As System.EventArgs) Handles F4.Enter
        B_INI()
        F4.Appearance.ForeColor = FTAbs
        F4.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
    End Sub
    Private Sub F4_Leave(sender As System.Object, e As System.EventArgs) Handles F4.Leave
        F4.Appearance.ForeColor = FTAbi
        F4.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
    End Sub
    Private Sub F4_Click(sender As System.Object, e As System.EventArgs) Handles F4.Click
        F4.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        F4.Appearance.ForeColor = FFarbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        DollarStatus = 4
        L_ENDE()

    End Sub
#End Region

#Region "F5"
    Private Sub F5_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F5.MouseEnter
        B_INI()
        F5.Appearance.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New Font(FTAfx, 8, FontStyle.Bold)
        F5.Font = FTAfHover
        F5.Focus()
    End Sub
    Private Sub F5_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F5.MouseLeave
        F5.Appearance.ForeColor = FTAbi
        F5.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        F5.Font = FTAf0
    End Sub
    Private Sub F5_Enter(sender As System.Object, e As System.EventArgs) Handles F5.Enter
        B_INI()
        F5.Appearance.ForeColor = FTAbs
        F5.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
    End Sub
    Private Sub F5_Leave(sender As System.Object, e As System.EventArgs) Handles F5.Leave
        F5.Appearance.ForeColor = FTAbi
        F5.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
    End Sub
    Private Sub F5_Click(sender As System.Object, e As System.EventArgs) Handles F5.Click
        F5.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        F5.Appearance.ForeColor = FFarbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        DollarStatus = 5
        L_ENDE()

    End Sub
#End Region

#Region "F6"
    Private Sub F6_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F6.MouseEnter
        B_INI()
        F6.Appearance.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New Font(FTAfx, 8, FontStyle.Bold)
        F6.Font = FTAfHover
        F6.Focus()
    End Sub

    Private Sub F6_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F6.MouseLeave
        F6.Appearance.ForeColor = FTAbi
        F6.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        F6.Font = FTAf0
    End Sub

    Private Sub F6_Enter(sender As System.Object, e As System.EventArgs) Handles F6.Enter
        B_INI()
        F6.Appearance.ForeColor = FTAbs
        F6.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

    End Sub

    Private Sub F6_Leave(sender As System.Object, e As System.EventArgs) Handles F6.Leave
        F6.Appearance.ForeColor = FTAbi
        F6.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
    End Sub
    Private Sub F6_Click(sender As System.Object, e As System.EventArgs) Handles F6.Click
        F6.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        F6.Appearance.ForeColor = FFarbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        DollarStatus = 6
        L_ENDE()
    End Sub
#End Region

#End Region

#Region "SUB_ Programm"
    ''' <summary>
    ''' Puts all six controls back to FTAbi without bold through Appearance; it does not touch Font,
    ''' so a FTAfHover font set on mouse-over stays until that control's own MouseLeave assigns
    ''' FTAf0.
    ''' </summary>
    Private Sub B_INI()
        F1.Appearance.ForeColor = FTAbi
        F1.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        Me.F2.Appearance.ForeColor = FTAbi
        Me.F2.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        Me.F3.Appearance.ForeColor = FTAbi
        Me.F3.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        Me.F4.Appearance.ForeColor = FTAbi
        Me.F4.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        Me.F5.Appearance.ForeColor = FTAbi
        Me.F5.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        Me.F6.Appearance.ForeColor = FTAbi
        Me.F6.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
    End Sub

#End Region

#Region "Subprogramm Ende"
    Private Sub L_ENDE()
        ' The two L_SETZE calls run first, so they happen whether or not the animation is on.
        Call L_SETZE_VG() : Call L_SETZE_ASK()
        ' When the tsm_ANIMIERT menu item is checked, the window narrows in 20-pixel steps with a
        ' repaint after each; a width of 105, for example, is set to 105, 85, 65, 45, 25 and 5,
        ' and the loop ends when the counter reaches -15.
        If tsm_ANIMIERT.Checked Then
            Dim Width_ As Integer = Width
            While Width_ >= 0
                Width = Width_
                Refresh()
                Width_ = Width_ - 20
            End While
        End If
        ' beenden_ok is set after the animation and before Close, so it is already True when the
        ' form's closing begins.
        beenden_ok = True
        ' Gutschrift_300 is overwritten on every choice, so an earlier True is cleared whenever
        ' CB_GUT is unchecked at click time.
        If CB_GUT.Checked Then Gutschrift_300 = True Else Gutschrift_300 = False
        Me.Close()
    End Sub
#End Region

#Region "Subprogramm Schriftgrad setzen"

    ''' <summary>
    ''' Applies the style named in SCHRIST to the form at 8 points; only the form's direct children
    ''' in Me.Controls are visited, and any value other than Bold or Regular leaves every font
    ''' unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            For Each ctrl As Control In Me.Controls
                ' A new Font object is created for each control on every call, and FTAf0 and
                ' FTAfHover are not updated, so later hover and leave events set those fonts again
                ' on F1 to F6.
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If

    End Sub

#End Region
End Class
