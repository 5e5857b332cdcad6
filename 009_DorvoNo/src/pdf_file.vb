' Renders pages of the loaded document into bitmaps, shows a page stretched over a control's
' background, saves the document to a new path, and prints it through a named printer.
' DrawOnControl calls PDFImage to render at the control's width, then MakeScaledBitmap to stretch
' that render to the control's size, and assigns the result as the control's BackgroundImage.
' RenderCache, DrawCache and ScaledCache hold the last bitmap and the path, page and width or
' resolution it was built for, so a repeated request can skip rendering; the fields BMP, ScaledBMP
' and Current_Page carry results between these methods. Every method except PDFImage runs under On
' Error Resume Next and reports failure only through its return value or a Nothing bitmap.
Option Explicit On 

Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Public Class pdf


    '-----------------------------------------------------------------------
    '|Declarations of Events
    '-----------------------------------------------------------------------



    Public ReadOnly Property PDFImage(ByVal width As Long, Optional ByVal PageNumber As Long = 1) As Bitmap
        Get
            Dim Err_Occured As Boolean = False
            Dim TempBMP As Bitmap
            ' p is late-bound, so the comparisons below work on whatever QP.SelectedDocument
            ' returns; rendering goes ahead when PDFPath is set or p is above 1 or below -1,
            ' otherwise a 1x1 blank bitmap is returned.
            Dim p As Object = QP.SelectedDocument
            If PDFPath <> "" Or p > 1 Or p < -1 Then
                ' Only pages past the end are clamped; a PageNumber below 1 is passed on
                ' unchanged.
                If PageNumber > QP.pagecount Then PageNumber = QP.pagecount

                TempBMP = New Bitmap(10, 10, PixelFormat.Format32bppArgb)
                TempBMP.SetResolution(96, 96) ' the screen resolution Windows gives new bitmaps; Mono gives 0
                ' Assigning to Long rounds the product; e.g. width 800 and X(PageNumber) 612 give
                ' 96*800/612 = 125.49, stored as 125, so Int does not change it.
                Dim dpi As Long = TempBMP.HorizontalResolution * (width / Me.X(PageNumber))
                dpi = Int(dpi)
                TempBMP = Nothing
                ' The cached bitmap is reused only for the same resolution, page and file, and
                ' never when the cached path is "mem" or empty or the cached resolution is 0.
                If RenderCache.DPI = dpi And RenderCache.PDFPath = PDFFile And RenderCache.PDFPath <> "mem" _
                    And RenderCache.PDFPath <> "" And RenderCache.Page = PageNumber And RenderCache.DPI <> 0 Then
                    TempBMP = RenderCache.bmp
                Else
                    ' With X(PageNumber) 612 and dpi 125 the width is Int(612*125/72) =
                    ' Int(1062.5) = 1062 pixels.
                    TempBMP = New Bitmap(Int(X(PageNumber) * (dpi / 72)), Int(Y(PageNumber) * (dpi / 72)), PixelFormat.Format32bppArgb)
                    Using g As Graphics = Graphics.FromImage(TempBMP)
                        ' Render2DC draws through the bitmap's device context, which has to be
                        ' released before the Graphics object is disposed at End Using.
                        Dim hDC As IntPtr = g.GetHdc()
                        Err_Occured = Render2DC(hDC, dpi, PageNumber)
                        g.ReleaseHdc()
                    End Using

                    ' The render is kept only when Render2DC returns True; on False the caller
                    ' gets Nothing and the cache keeps its previous bitmap.
                    If Not Err_Occured Then
                        TempBMP = Nothing
                    Else
                        ' Current_Page changes only after a fresh render, not when the cached
                        ' bitmap is returned.
                        RenderCache.bmp = Nothing
                        Err.Clear()
                        RenderCache.bmp = TempBMP
                        RenderCache.DPI = dpi
                        RenderCache.Page = PageNumber
                        RenderCache.PDFPath = PDFFile
                        Current_Page = PageNumber
                    End If
                End If
                ' On a cache hit this is the same Bitmap object RenderCache.bmp still holds.
                Dim p_retvalue As Bitmap = TempBMP
                TempBMP = Nothing
                Return p_retvalue
            Else
                Return New Bitmap(1, 1)
            End If
        End Get
    End Property
    ''' <summary>
    ''' DialogControl is late-bound, so any object with Width, Height and BackgroundImage members
    ''' can be passed; nothing is drawn unless PDFPath is set and Pages is at least 1.
    ''' </summary>
    Public Sub DrawOnControl(ByRef DialogControl As Object, Optional ByVal PageNumber As Long = 1)
        On Error Resume Next
        Dim Page As Integer = -1 'not initialized
        Dim TurnOn As Boolean = False
        Err.Clear()

        If DialogControl Is Nothing Or Pages < 1 Then
            'no control or no document
        ElseIf Err.Number = 0 And PDFPath <> "" Then
            TurnOn = True
        End If

        Err.Clear()
        If TurnOn Then
            If PageNumber > QP.pagecount Then PageNumber = QP.pagecount
            ' DrawCache.DPI and ScaledCache.DPI hold the control width in pixels, not a
            ' resolution, so both caches are reused only while the control keeps the same width
            ' and the scaled bitmap matches the control height.
            If DrawCache.PDFPath = PDFFile And DrawCache.DPI = DialogControl.width And
                DrawCache.Page = PageNumber And DrawCache.DPI <> 0 And ScaledCache.bmp.Height = DialogControl.Height Then
                ' If evaluating the cache test raised an error, such as reading Height while
                ' ScaledCache.bmp is Nothing, Resume Next carries on into this branch with Err
                ' set, so the caches are rebuilt instead of reused.
                If Err.Number = 0 Then
                    ScaledBMP = ScaledCache.bmp
                Else
                    ' Renders at the control width, stores the unscaled bitmap in DrawCache, then
                    ' scales it and stores ScaledBMP in ScaledCache; ScaledCache must be filled
                    ' after MakeScaledBitmap because that call is what sets ScaledBMP.
                    BMP = PDFImage(DialogControl.Width, PageNumber)
                    DrawCache.bmp = Nothing
                    Err.Clear()
                    DrawCache.bmp = BMP
                    DrawCache.Page = PageNumber
                    DrawCache.DPI = DialogControl.width
                    DrawCache.PDFPath = PDFFile
                    Current_Page = PageNumber
                    MakeScaledBitmap(BMP, DialogControl.Width, DialogControl.Height)
                    ScaledCache.bmp = Nothing
                    Err.Clear()
                    ScaledCache.bmp = ScaledBMP
                    ScaledCache.Page = PageNumber
                    ScaledCache.DPI = DialogControl.width
                    ScaledCache.PDFPath = PDFFile
                End If
            Else
                ' Same rebuild as the error branch above, taken when any cache key differs, e.g.
                ' after the control is resized.
                BMP = PDFImage(DialogControl.Width, PageNumber)
                DrawCache.bmp = Nothing
                Err.Clear()
                DrawCache.bmp = BMP
                DrawCache.Page = PageNumber
                DrawCache.DPI = DialogControl.width
                DrawCache.PDFPath = PDFFile
                Current_Page = PageNumber
                MakeScaledBitmap(BMP, DialogControl.Width, DialogControl.Height)
                ScaledCache.bmp = Nothing
                Err.Clear()
                ScaledCache.bmp = ScaledBMP
                ScaledCache.Page = PageNumber
                ScaledCache.DPI = DialogControl.width
                ScaledCache.PDFPath = PDFFile
            End If
            If ScaledBMP IsNot Nothing Then
                ' The currently selected page is saved, PageNumber is selected while the image is
                ' assigned, and the saved page is reselected only when PageNumber lies in 1 to
                ' QP.pagecount.
                Page = QP.selectedpage
                QP.SelectPage(PageNumber)
                Err.Clear()

                DialogControl.BackgroundImage = ScaledBMP

                If PageNumber > 0 And PageNumber < QP.pagecount + 1 Then
                    QP.SelectPage(Page)
                End If
            End If
            ' Clearing BMP does not free the bitmap, since DrawCache.bmp still refers to it.
            BMP = Nothing
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' The result goes into the ScaledBMP field: Nothing when there is no input, a new bitmap for a
    ''' positive size, and the previous ScaledBMP unchanged when either size is 0 or negative.
    ''' </summary>
    Private Sub MakeScaledBitmap(ByRef InputImage As Image, ByVal iWidth As Integer, ByVal iHeight As Integer)
        On Error Resume Next
        Dim Form As Integer = -1 'not initialized
        If InputImage Is Nothing Then
            ScaledBMP = Nothing 'nothing to scale
        ElseIf iWidth > 0 And iHeight > 0 Then
            ScaledBMP = New Bitmap(iWidth, iHeight)
            Dim g As Graphics = Graphics.FromImage(ScaledBMP)
            ' The registry is read only while the InterpolationMode field is empty; later calls
            ' reuse the field.
            If InterpolationMode = "" Then
                InterpolationMode = regi.RegRead("HKLM\Software\Selravio\PDFViewer\InterpolationMode")
            End If
            If InterpolationMode <> "" Then
                Err.Clear()
                ' Converts the stored string to a number; a non-numeric value raises an error,
                ' which sets Form back to -1.
                Form = InterpolationMode
                If Err.Number <> 0 Then Form = -1
            End If
            Err.Clear()
            ' 0 to 7 are the defined InterpolationMode values from Default to HighQualityBicubic;
            ' anything else selects Low and writes it back as a DWORD so the next registry read
            ' finds a valid value.
            If Form > -1 And Form < 8 Then
                g.InterpolationMode = Form
            Else
                g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low
                InterpolationMode = g.InterpolationMode
                regi.CreateKey("HKLM", "Software\Selravio\PDFViewer")
                regi.regwrite_dw("HKLM\Software\Selravio\PDFViewer\InterpolationMode", InterpolationMode)
            End If
            ' The image is stretched to fill the target from the origin with no aspect ratio kept,
            ' so e.g. a 1062x1374 render drawn into 400x300 is squeezed vertically.
            g.DrawImage(BMP, 0, 0, iWidth - 1, iHeight - 1)
            g.Dispose()
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Returns True only when the file was written and exists afterwards; every error is swallowed
    ''' and leaves False.
    ''' </summary>
    Public Function SaveTo(ByVal NewFileName As String, Optional ByVal Overwrite As Boolean = False, _
        Optional ByVal DoEncryptIfPossibe As Boolean = True) As Boolean
        On Error Resume Next
        SaveTo = False
        ' Nothing is saved without a non-empty name and a positive regi.LicensedHighestCount.
        If NewFileName <> "" And regi.LicensedHighestCount > 0 Then
            WriteEvalString()
            ' A name with no backslash, such as a bare file name, skips saving and returns False.
            If InStr(NewFileName, "\") > 0 Then
                If IO.File.Exists(NewFileName) And Overwrite Then
                    IO.File.Delete(NewFileName)
                End If
                ' If the delete above failed the file still exists, but Overwrite lets the save go
                ' ahead anyway.
                If Not IO.File.Exists(NewFileName) Or Overwrite Then
                    QP.setInformation(1, "Selravio PDF Viewer")
                    QP.setInformation(5, "Selravio PDF Viewer")
                    QP.setInformation(6, "Selravio PDF Viewer")
                    ' The document is encrypted with the stored fingerprint only when one exists
                    ' and the caller allows it; otherwise QP.RemoveUsageRights is called.
                    If FingerPrint <> "" And DoEncryptIfPossibe = True Then
                        QP.EncryptWithFingerprint(FingerPrint)
                    Else
                        QP.RemoveUsageRights()
                    End If

                    If QP.SaveToFile(NewFileName) = 1 Then
                        If IO.File.Exists(NewFileName) Then
                            SaveTo = True
                            ' GotNewFileName is raised before PDFPath is updated, so handlers
                            ' still read the old path.
                            If PDFPath <> NewFileName Then
                                RaiseEvent GotNewFileName(NewFileName)
                                PDFPath = NewFileName
                            End If
                        End If
                    End If

                    ' Runs whether or not the save succeeded; a fingerprint is captured only if
                    ' none is stored yet, then QP.decrypt is called.
                    If QP.EncryptionStatus > 0 Then
                        If FingerPrint = "" Then
                            FingerPrint = QP.GetEncryptionFingerprint()
                        End If
                        QP.decrypt()
                    End If
                End If
            End If
        End If
        Err.Clear()
    End Function
    ''' <summary>
    ''' Copies the PrintDocument's settings to a custom printer and prints a page range; returns
    ''' False when there is no document, no printer name or the print call does not return 1.
    ''' </summary>
    Public Function PrintPDFDocument(ByVal TheDoc As System.Drawing.Printing.PrintDocument, _
        Optional ByVal PDFDocumentPath As String = "") As Boolean
        On Error Resume Next
        Dim FromPage As Integer = 1, PrinterName As String, ToPage As Integer, b As Integer, _
            lPageHeight As Integer = 0, lPageWidth As Integer = 0
        PrintPDFDocument = False
        If TheDoc IsNot Nothing Then
            If TheDoc.PrinterSettings.PrinterName <> "" Then
                If Pages > 0 Then 'otherwise no document

                    ToPage = Pages

                    PrinterName = QP.NewCustomPrinter(TheDoc.PrinterSettings.PrinterName)
                    If PrinterName <> "" Then

                        ' PaperSize is in hundredths of an inch, so multiplying by 0.254 gives
                        ' millimetres; 850 becomes 215.9, rounded to 216 on assignment.
                        lPageWidth = TheDoc.DefaultPageSettings.PaperSize.Width * 0.254
                        lPageHeight = TheDoc.DefaultPageSettings.PaperSize.Height * 0.254
                        ' The result of each setupcustomprinter call is not acted on, so printing
                        ' continues when a setting is refused.
                        If QP.setupcustomprinter(PrinterName, 4, CInt(TheDoc.PrinterSettings.Copies)) = 1 Then
                            'succesful set number of copies
                        End If
                        If TheDoc.DefaultPageSettings.Color Or TheDoc.PrinterSettings.DefaultPageSettings.Color Then
                            If QP.setupcustomprinter(PrinterName, 6, 2) = 1 Then
                                'succesful set color
                            End If
                        End If
                        ' Duplex.Default is sent only when the printer can duplex; the explicit
                        ' modes below are sent regardless, and Default matches none of them.
                        If TheDoc.DefaultPageSettings.PrinterSettings.CanDuplex Then
                            If TheDoc.DefaultPageSettings.PrinterSettings.Duplex = Printing.Duplex.Default Then
                                If QP.setupcustomprinter(PrinterName, 7, 2) = 1 Then
                                    'succesful set default duplex mode
                                End If
                            End If

                        End If
                        If TheDoc.DefaultPageSettings.PrinterSettings.Duplex = Printing.Duplex.Simplex Then
                            If QP.setupcustomprinter(PrinterName, 7, 1) = 1 Then
                                'succesful set single sided printing mode
                            End If
                        ElseIf TheDoc.DefaultPageSettings.PrinterSettings.Duplex = Printing.Duplex.Horizontal Then
                            If QP.setupcustomprinter(PrinterName, 7, 3) = 1 Then
                                'succesful set duplex printing mode
                            End If
                        ElseIf TheDoc.DefaultPageSettings.PrinterSettings.Duplex = Printing.Duplex.Vertical Then
                            If QP.setupcustomprinter(PrinterName, 7, 2) = 1 Then
                                'succesful set duplex printing mode
                            End If
                        End If
                        If TheDoc.DefaultPageSettings.PrinterSettings.Collate Or TheDoc.PrinterSettings.Collate Then
                            If QP.setupcustomprinter(PrinterName, 8, 1) = 1 Then
                                'succesful set collate mode on
                            End If
                        Else
                            If QP.setupcustomprinter(PrinterName, 8, 0) = 1 Then
                                'succesful set collate mode off
                            End If
                        End If

                        If TheDoc.DefaultPageSettings.Landscape Then
                            If QP.setupcustomprinter(PrinterName, 11, 2) = 1 Then
                                'succesful set Landscape mode
                            End If
                        End If
                        ' The range comes from CurrentPage, then AllPages, then FromPage and
                        ' ToPage; with 10 pages, FromPage 3 and ToPage 0 give 3 to 10, and
                        ' FromPage 0 and ToPage 15 give 1 to 10.
                        If TheDoc.PrinterSettings.PrintRange = Printing.PrintRange.CurrentPage Then
                            Err.Clear()
                            ' Both ends take the page number held in DocumentName; text that is
                            ' not a number raises an error and prints page 1 only.
                            FromPage = TheDoc.DocumentName 'string ot printdocument object = page number
                            ToPage = TheDoc.DocumentName
                            If Err.Number() <> 0 Then
                                Err.Clear()
                                FromPage = 1
                                ToPage = 1
                            End If
                        ElseIf TheDoc.PrinterSettings.PrintRange = Printing.PrintRange.AllPages Then
                            FromPage = 1
                            ToPage = Pages
                        ElseIf TheDoc.PrinterSettings.FromPage = 0 And TheDoc.PrinterSettings.ToPage = 0 Then
                            FromPage = 1
                            ToPage = Pages
                        ElseIf TheDoc.PrinterSettings.FromPage <> 0 And TheDoc.PrinterSettings.ToPage = 0 Then
                            FromPage = TheDoc.PrinterSettings.FromPage
                            If FromPage > Pages Then FromPage = Pages
                            ToPage = Pages
                        ElseIf TheDoc.PrinterSettings.FromPage = 0 And TheDoc.PrinterSettings.ToPage <> 0 Then
                            FromPage = 1
                            ToPage = TheDoc.PrinterSettings.ToPage
                            If ToPage > Pages Then ToPage = Pages
                        ElseIf TheDoc.PrinterSettings.FromPage <> 0 And TheDoc.PrinterSettings.ToPage <> 0 Then
                            FromPage = TheDoc.PrinterSettings.FromPage
                            ToPage = TheDoc.PrinterSettings.ToPage
                        End If

                        b = QP.printoptions(1, 1, PDFDocumentPath)
                        ' These clamps cover every branch, e.g. a current page of 12 in a 10-page
                        ' document prints page 10 only.
                        If FromPage > Pages Then FromPage = Pages
                        If ToPage > Pages Then ToPage = Pages
                        If QP.PrintDocument(PrinterName, FromPage, ToPage, b) = 1 Then
                            PrintPDFDocument = True
                        Else
                            PrintPDFDocument = False
                        End If
                    End If
                End If
            End If
        End If
        Err.Clear()
    End Function
End Class
