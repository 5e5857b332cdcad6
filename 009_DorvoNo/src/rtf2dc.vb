' Draws the contents of a RichTextBox onto a device context with the Win32 EM_FORMATRANGE message.
' ImprimeRtfBox sizes the target rectangle from the control's dimensions and the zoom, marshals a
' FORMATRANGE to unmanaged memory, sends it to the control's window handle and frees the memory. A
' nonzero result marks where drawing stopped before the end of the text, so a caller can pass it
' back as FirstChar for the next page.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Friend Module rtf2dc

    Private Declare Function SendMessage Lib "USER32" Alias "SendMessageA" _
    (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wp As IntPtr, ByVal lp As IntPtr) As IntPtr

    Private Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure

    Private Structure CHARRANGE
        Dim cpMin As Integer
        Dim cpMax As Integer
    End Structure

    Private Structure FORMATRANGE
        Dim hdc As IntPtr
        Dim hdcTarget As IntPtr
        Dim rc As RECT
        Dim rcPage As RECT
        Dim chrg As CHARRANGE
    End Structure

    Private Const WM_USER As Integer = &H400S
    Private Const EM_FORMATRANGE As Integer = WM_USER + 57

    ''' <summary>
    ''' The control's Width and Height are multiplied by this factor to form the FORMATRANGE
    ''' rectangles: a box 595 wide gives 595 × 14.4 = 8568.
    ''' </summary>
    Dim AnInch As Double = 14.4

    Function ImprimeRtfBox(ByVal hDc As IntPtr, ByRef rtfBox As RichTextBox, Optional ByVal FirstChar As Int32 = 0, Optional ByVal LastChar As Int32 = -1, Optional ByVal zoom As Single = 1.0) As Int32

        Dim cR As CHARRANGE
        Dim fR As FORMATRANGE
        Dim Res As Int32
        Dim lParam As IntPtr
        Dim wParam As UInteger
        Dim pTRes As Long
        Dim tArea As RECT
        Dim OffBorde As RECT
        Dim lpRtfBox As IntPtr
        lParam = IntPtr.Zero
        Dim lngRes As IntPtr = IntPtr.Zero

        OffBorde.Left = 0 'Se estâbeleceu que rc.left sempre é =0
        OffBorde.Top = 0 'Se estâbeleceu que rc.top sempre é =0
        OffBorde.Right = rtfBox.Width * AnInch
        OffBorde.Bottom = rtfBox.Height * AnInch

        ' Zoom divides the rectangle, so a zoom of 2 turns 8568 into 4284, and a larger zoom gives
        ' a smaller area.
        If Not zoom = 1 Then
            OffBorde.Right = OffBorde.Right / zoom
            OffBorde.Bottom = OffBorde.Bottom / zoom
        End If

        tArea.Left = OffBorde.Left
        tArea.Top = OffBorde.Top
        tArea.Right = OffBorde.Right
        tArea.Bottom = OffBorde.Bottom

        cR.cpMin = FirstChar
        cR.cpMax = LastChar

        With fR
            .hdc = hDc
            .hdcTarget = hDc
            .rc = OffBorde
            .rcPage = tArea
            .chrg.cpMax = cR.cpMax
            .chrg.cpMin = FirstChar
        End With

        lngRes = New IntPtr(1)

        lParam = Marshal.AllocCoTaskMem(Marshal.SizeOf(fR))
        Marshal.StructureToPtr(fR, lParam, False)
        lpRtfBox = rtfBox.Handle
        wParam = CUInt(EM_FORMATRANGE)
        ' A nonzero wParam makes the control draw the range rather than only measure it.
        lngRes = New IntPtr(-1)
        pTRes = SendMessage(lpRtfBox, wParam, lngRes, lParam)
        ' The control returns the index after the last character that fit. With 5000 characters, a
        ' return of 3200 is passed on, while a return of 5000 or 0 becomes 0, which signals that
        ' no further page follows.
        If pTRes < rtfBox.Text.Length And Not pTRes = 0 Then
            Res = pTRes
        Else
            Res = 0
        End If
        ' The memory is freed only after SendMessage returns, because the control reads the
        ' structure during the call.
        Marshal.FreeCoTaskMem(lParam)
        Return Res

    End Function

End Module
