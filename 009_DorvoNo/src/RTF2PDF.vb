' Converts RTF, given as bytes, a string, a RichTextBox or the clipboard, into PDF bytes. Every
' other overload turns its input into an ASCII byte array and calls the byte-array overload. That
' overload loads the bytes into a hidden RichTextBox sized from the page dimensions and passes the
' box to the RenderRTF2PDF method of a pdf object. Non-positive sizes fall back to 595 by 842, the
' A4 portrait size in points. Nothing comes back when the box has no text or rendering reports
' failure.
Imports System.text
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Runtime.InteropServices


Public Class RTF2PDF

    Public Shared ReadOnly Property PDF(ByVal RTF() As Byte, Optional ByVal WidthPoints As Integer = 595, Optional ByVal HeightPoints As Integer = 842) As Byte()
        Get
            Dim oPDF() As Byte = Nothing

            Dim o As New pdf("")
            Using objFont As New Font("Calibri", 12, FontStyle.Regular)
            Using OTx As New System.Windows.Forms.RichTextBox
            OtX.Font = objFont
            If WidthPoints <1 Then WidthPoints =595
            If HeightPoints<1 Then HeightPoints=842
           ' Point values are used directly as the control's pixel size, so by default the box is
           ' laid out 595 wide.
           OTx.Width = WidthPoints
           OTx.Height = HeightPoints

            Try
                ' Input that is not valid RTF makes the Rtf setter throw, and the catch then shows
                ' the bytes as plain text in Calibri 12.
                OTx.rtf = StringHelper.ByteArrayToTextString(RTF)
            Catch ex As Exception
                OTx.Text = StringHelper.ByteArrayToTextString(RTF)
                OTx.SelectAll()
                OTx.selectionfont = objfont

            End Try


            ' Returning from inside the Using blocks still disposes the box and the font.
            If OTx.TextLength > 0 Then
                ' oPDF is returned only when the renderer reports success.
                If o.RenderRTF2PDF(OTx, oPDF, 72, True, 1.0F) Then
                    Return oPDF
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If

            End Using
            End Using

        End Get
    End Property

    Public Shared ReadOnly Property PDF(ByVal RTFtext As String, Optional ByVal WidthPoints As Integer = 595, Optional ByVal HeightPoints As Integer = 842) As Byte()
        Get
            Dim RTF() As Byte = StringHelper.TextStringToByteArray(RTFtext)
            If WidthPoints <1 Then WidthPoints =595
            If HeightPoints<1 Then HeightPoints=842

            Return PDF(RTF, WidthPoints, HeightPoints)
        End Get
    End Property

    Public Shared ReadOnly Property PDF(ByVal RTFObject As System.Windows.Forms.RichTextBox, Optional ByVal WidthPoints As Integer = -1, Optional ByVal HeightPoints As Integer = -1) As Byte()
        Get

            ' The Rtf markup is taken, so formatting is kept and non-ASCII characters arrive
            ' as RTF escapes.
            Dim RTF() As Byte = StringHelper.TextStringToByteArray(RTFObject.Rtf)

            ' A non-positive size first falls back to the control's own Width or Height, then to
            ' the A4 default if that is also non-positive.
            If WidthPoints < 1 Then WidthPoints = RTFObject.Width
            If HeightPoints < 1 Then HeightPoints = RTFObject.Height
            If WidthPoints <1 Then WidthPoints =595
            If HeightPoints<1 Then HeightPoints=842

            Return PDF(RTF, WidthPoints, HeightPoints)

        End Get
    End Property


    Public Shared ReadOnly Property PDFFromClipboard(Optional ByVal WidthPoints As Integer = 595, Optional ByVal HeightPoints As Integer = 842) As Byte()
        Get
            Dim RTF As String = StringHelper.ClipboardRTF
            ' Content that has RTF but no text still ends as Nothing through the TextLength check
            ' in the byte overload.
            If Not (Trim(RTF) = "") Then
                If WidthPoints <1 Then WidthPoints =595
                If HeightPoints<1 Then HeightPoints=842

                Return PDF(RTF, WidthPoints, HeightPoints)
            Else
                Return Nothing
            End If
        End Get
    End Property

End Class
